' Holds Schedule objects in a generic list and fills it row by row from an IDataReader. The
' contents can then be handed out as a list of EntityBase, or as a data reader built from
' Schedule.ReaderPropertyInformation.
Imports Brinofen.Common.Domain
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ScheduleList
    Inherits System.Collections.Generic.List(Of Schedule)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of Schedule))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' The one-argument form always asks for the reader to be closed after reading.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                ' Passing False keeps each Schedule from closing the shared reader before the loop
                ' reaches the next row.
                MyBase.Add(New Schedule(reader, False))
            Loop
        Finally
            If Not (reader.IsClosed) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of Schedule)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of Schedule)(Me, Schedule.ReaderPropertyInformation)
    End Function

End Class
