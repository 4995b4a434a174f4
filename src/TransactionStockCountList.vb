' A serializable list of TransactionStockCount items that can be filled row by row from a data
' reader, read back through a data reader, widened to an EntityBase list, or duplicated item by
' item.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports System.Data
Imports System.Collections


<Serializable()> Public Class TransactionStockCountList
    Inherits List(Of TransactionStockCount)

#Region "Constructor"

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of TransactionStockCount))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Defaults to closing the reader once all rows are consumed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub


    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Try
            While (reader.Read())
                Me.Add(New TransactionStockCount(reader, False))
            End While
        Finally
            ' Runs even if building an item throws; when closeAfterRead is False the reader is
            ' left open for the caller.
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

#End Region

#Region "Functions"

    Public Function ToBaseList() As List(Of EntityBase)
        ' This array-to-EntityBase conversion compiles only because TransactionStockCount derives
        ' from EntityBase.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionStockCount)
        Return New MxBusinessObjectDataReader(Of TransactionStockCount)(Me, TransactionStockCount.ReaderPropertyInformation())
    End Function

    Public Function Copy() As TransactionStockCountList
        Dim newList As New TransactionStockCountList
        For Each itm As TransactionStockCount In Me
            ' Each item is rebuilt through its own constructor.
            newList.Add(New TransactionStockCount(itm))
        Next
        Return newList
    End Function

#End Region

End Class
