Imports System
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain


''' <summary>
''' Represents the state of list of TransactionStockCountLocationDetail
''' </summary>
<Serializable()>
Public Class TransactionStockCountLocationDetailList
    Inherits System.Collections.Generic.List(Of TransactionStockCountLocationDetail)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Create an TransactionStockCountLocationDetailList that is based on an IEnumerable of TransactionStockCountLocationDetail's
    ''' </summary>
    ''' <param name="collection">The collection of TransactionStockCountLocationDetail's</param>
    Public Sub New(ByVal collection As IEnumerable(Of TransactionStockCountLocationDetail))
        MyBase.New(collection)
    End Sub


    ''' <summary>
    ''' Create an TransactionStockCountLocationDetailList from the given IDataReader.
    ''' </summary>
    ''' <param name="reader">The IDataReader from which to create this list</param>
    Public Sub New(ByVal reader As IDataReader)
        ' By default the reader is closed once all rows are read.
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Create an TransactionStockCountLocationDetailList from the given IDataReader.
    ''' </summary>
    ''' <param name="reader">The IDataReader from which to create this list</param>
    ''' <param name="closeAfterRead">Boolean which determines whether or not to close the DataReader after it has been read</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads until Read returns False, so the reader ends up past its last row. A reader with
        ' no rows gives an empty list.
        Try
            While reader.Read()
                Me.Add(New TransactionStockCountLocationDetail(reader, False))
            End While
        Finally
            ' The reader is closed only when it is still open and closeAfterRead is True. With False
            ' the caller keeps ownership and must close it.
            If (Not reader.IsClosed) Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Create an TransactionStockCountLocationDetailList from the given DataTable.
    ''' </summary>
    ''' <param name="table">The DataTable from which to create this list</param>
    Public Sub New(ByVal table As DataTable)
        ' An empty table gives an empty list.
        For Each row As DataRow In table.Rows
            Me.Add(New TransactionStockCountLocationDetail(row))
        Next
    End Sub

    ''' <summary>
    ''' Creates a List(Of EntityBase) based on the current TransactionStockCountLocationDetailList
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray takes a snapshot, so adding or removing items afterwards in either list does not
        ' change the other.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionStockCountLocationDetail)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionStockCountLocationDetail)(Me, TransactionStockCountLocationDetail.ReaderPropertyInformation())
    End Function

End Class
