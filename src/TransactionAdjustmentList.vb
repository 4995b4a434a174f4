' Holds TransactionAdjustment objects read row by row from a data reader, and exposes them either
' as an MxBusinessObject list or as a data reader.
Option Strict On
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionAdjustmentList
    Inherits Generic.List(Of TransactionAdjustment)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Each object is built with False so the reader stays open across rows; the reader is
        ' closed after the last row, and there is no switch to keep it open.
        While (reader.Read())
            Me.Add(New TransactionAdjustment(reader, False))
        End While
        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionAdjustment)
        Return New MxBusinessObjectDataReader(Of TransactionAdjustment)(Me, TransactionAdjustment.PropertyInformation)
    End Function

End Class
