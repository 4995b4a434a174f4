' A List of XSLTExportTaskZones that can be filled from all rows of an IDataReader, exposed as a
' base-type list or a data reader, and duplicated item by item.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class XSLTExportTaskZonesList
    Inherits List(Of XSLTExportTaskZones)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of XSLTExportTaskZones))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Uses the same loop as TaskQueueMessageList: one entity per row with the reader left open,
    ''' then a single close in Finally when requested and the reader is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Dim domainObject As XSLTExportTaskZones
        Try
            While (reader.Read())
                domainObject = New XSLTExportTaskZones(reader, False)
                MyBase.Add(domainObject)
            End While
        Finally
            If (reader.IsClosed = False) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of XSLTExportTaskZones)
        Return New MxBusinessObjectDataReader(Of XSLTExportTaskZones)(Me, XSLTExportTaskZones.ReaderPropertyInformation())
    End Function

    'Add a Copy method
    Public Function Copy() As XSLTExportTaskZonesList

        ' The new list holds new instances made by the copy constructor, so changing an entry in
        ' either list leaves the other unchanged. An empty list gives an empty copy.
        Dim copiedCollection As New XSLTExportTaskZonesList

        For Each source As XSLTExportTaskZones In Me
            copiedCollection.Add(New XSLTExportTaskZones(source))
        Next

        Return copiedCollection

    End Function

End Class
