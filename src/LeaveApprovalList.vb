' Holds LeaveApproval objects built row by row from a data reader, and turns them into a
' base-entity list, a business-object reader over LeaveApproval's property list, or a deep copy.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

<Serializable()> _
Public Class LeaveApprovalList
    Inherits List(Of LeaveApproval)

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the reader stays open for the next Read; the
    ''' Finally closes it once, even if a row fails, but only when asked and when it is not already
    ''' closed.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New LeaveApproval(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LeaveApproval)
        Return New MxBusinessObjectDataReader(Of LeaveApproval)(Me, LeaveApproval.ReaderPropertyInformation())
    End Function

    Public Function Copy() As LeaveApprovalList
        Dim listCopy As New LeaveApprovalList
        For Each it As LeaveApproval In Me
            listCopy.Add(New LeaveApproval(it))
        Next
        Return listCopy
    End Function
End Class
