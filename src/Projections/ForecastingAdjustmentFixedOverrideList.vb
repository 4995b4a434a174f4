' Loads ForecastingAdjustmentFixedOverride rows into a serializable list and turns the list back
' into an EntityBase list, a data reader or a copy. The reader constructor advances the reader
' itself and builds each element with closeAfterRead False. That leaves the list, not the element,
' to decide whether the reader gets closed.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System

Namespace Projections
<Global.System.Serializable()> Public Class ForecastingAdjustmentFixedOverrideList
    Inherits List(Of ForecastingAdjustmentFixedOverride)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of ForecastingAdjustmentFixedOverride))
        MyBase.New(collection)
    End Sub
    ''' <summary>
    ''' Closes the reader by default once every row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            Do While reader.Read
                ' False stops the element from closing the shared reader while rows remain.
                Me.Add(New ForecastingAdjustmentFixedOverride(reader, False))
            Loop
        Finally
            ' Finally still runs if building a row throws, so with closeAfterRead the reader is
            ' closed either way.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only the references are copied into the new list; the elements are not cloned.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    'Generates a new DataReader for this List
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastingAdjustmentFixedOverride)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastingAdjustmentFixedOverride)(Me, ForecastingAdjustmentFixedOverride.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Each element is rebuilt through its own copy constructor.
    ''' </summary>
    Public Function Copy() As ForecastingAdjustmentFixedOverrideList
        Dim clone As New ForecastingAdjustmentFixedOverrideList
        For Each a As ForecastingAdjustmentFixedOverride In Me
            clone.Add(New ForecastingAdjustmentFixedOverride(a))
        Next
        Return clone
    End Function
End Class
End Namespace
