' Loads TransactionBudget objects row by row from a data reader and can expose them as an
' MxBusinessObject list.
Option Strict On
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionBudgetList
    Inherits Generic.List(Of TransactionBudget)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Each budget is built with False so the reader stays open between rows; the reader is
        ' closed after the last row, with no option to keep it open.
        While (reader.Read())
            Me.Add(New TransactionBudget(reader, False))
        End While
        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray())
    End Function

End Class
