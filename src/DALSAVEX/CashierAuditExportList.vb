' Holds CashierAuditExport entities as a list that can be filled from an IDataReader and handed
' back either as a data reader or as a list of EntityBase. The reader constructor adds one entity
' for each row. It closes the reader afterwards only when asked to.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace DALSAVEX

<Serializable()> _
Public Class CashierAuditExportList
    Inherits List(Of CashierAuditExport)

    Public Sub New()

    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of CashierAuditExport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
       Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While (reader.Read())
                ' Passes False so that building one row leaves the reader's lifetime to this
                ' constructor.
                Add(New CashierAuditExport(reader, False))
            End While
        Finally
            ' Runs even if a row fails, so a caller asking for closure still gets a closed reader.
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of CashierAuditExport)
        Return New MxBusinessObjectDataReader(Of CashierAuditExport)(Me, CashierAuditExport.ReaderPropertyInformation())
    End Function
End Class
End Namespace
