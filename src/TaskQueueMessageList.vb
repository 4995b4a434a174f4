' A List of TaskQueueMessage entities that can be filled from every row of an IDataReader, then
' handed out as a base-type list or as a data reader over the entities.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class TaskQueueMessageList
    Inherits List(Of TaskQueueMessage)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of TaskQueueMessage))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Calls Read until it returns False and builds one message per row with closeAfterRead False,
    ''' so the reader stays open between rows. The Finally block closes it once, even if a row
    ''' throws, but only when closeAfterRead is True and it is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Dim domainObject As TaskQueueMessage
        Try
            While (reader.Read())
                domainObject = New TaskQueueMessage(reader, False)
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

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TaskQueueMessage)
        Return New MxBusinessObjectDataReader(Of TaskQueueMessage)(Me, TaskQueueMessage.ReaderPropertyInformation())
    End Function

End Class
