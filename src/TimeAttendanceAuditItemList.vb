' Wraps TimeAttendanceAuditItem records in a typed list that is filled from an IDataReader or from
' another sequence. It can be re-exposed as an EntityBase list or as an
' MxBusinessObjectDataReader, and it offers no copy operation.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Reflection
Imports RENVATEC.Utilities

<Serializable()>
Public Class TimeAttendanceAuditItemList
    Inherits List(Of TimeAttendanceAuditItem)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of TimeAttendanceAuditItem))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' An exception from Read or from an item constructor still reaches the caller. Before it does,
    ''' the reader is closed, but only when closeAfterRead is True and the reader is open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New TimeAttendanceAuditItem(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TimeAttendanceAuditItem)
        Return New MxBusinessObjectDataReader(Of TimeAttendanceAuditItem)(Me, TimeAttendanceAuditItem.ReaderPropertyInformation())
    End Function
End Class
