' Builds a list of ForecastIntroduceImpact objects from every remaining reader row, passing False
' so each item leaves the reader open. It closes the reader once the rows run out and can return
' the items as an MxBusinessObject list.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities


<Serializable()>
Public Class ForecastIntroduceImpactList
    Inherits List(Of ForecastIntroduceImpact)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            Me.Add(New ForecastIntroduceImpact(reader, False))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function


End Class
