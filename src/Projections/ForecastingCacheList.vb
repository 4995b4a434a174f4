' Collects ForecastingCache entities in a serializable list. The reader constructor calls Read
' itself and builds one entity per row with closeAfterRead False, since that entity constructor
' would otherwise close the reader after the first row. The Finally block then closes it once, if
' asked and still open. CreateReader pairs the list with the sixteen properties named by
' ForecastingCache.ReaderPropertyInformation.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System

Namespace Projections
<Global.System.Serializable()> Public Class ForecastingCacheList
    Inherits List(Of ForecastingCache)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of ForecastingCache))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            Do While reader.Read
                Me.Add(New ForecastingCache(reader, False))
            Loop
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    'Generates a new DataReader for this List
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastingCache)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastingCache)(Me, ForecastingCache.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Each element is rebuilt through the ForecastingCache copy constructor, whose fields are all
    ''' value types, so editing a copy leaves the original untouched.
    ''' </summary>
    Public Function Copy() As ForecastingCacheList
        Dim clone As New ForecastingCacheList
        For Each a As ForecastingCache In Me
            clone.Add(New ForecastingCache(a))
        Next
        Return clone
    End Function
End Class
End Namespace
