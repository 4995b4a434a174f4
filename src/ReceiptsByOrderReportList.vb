' Collects report records in a List, building one ReceiptsByOrderReport per reader row or
' DataTable row, and returns them as EntityBase items or through MxBusinessObjectDataReader.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ReceiptsByOrderReportList
    Inherits List(Of ReceiptsByOrderReport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Records are built with closeAfterRead False so the reader stays open for the next Read. The
    ''' Finally block closes it only here, even if building a record throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New ReceiptsByOrderReport(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            MyBase.Add(New ReceiptsByOrderReport(row))
        Next
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        ' Creates a new list holding the same record references; the records are not cloned.
        Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ReceiptsByOrderReport)
        Return New MxBusinessObjectDataReader(Of ReceiptsByOrderReport)(Me, ReceiptsByOrderReport.ReaderPropertyInformation)
    End Function

End Class
