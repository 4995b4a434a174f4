' A serializable list of TransactionBudgetDetail that can be filled by draining an IDataReader and
' can hand its items on as a copy, an EntityBase list or an MxBusinessObjectDataReader.
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<System.Serializable()> _
Public Class TransactionBudgetDetailList
    Inherits List(Of TransactionBudgetDetail)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of TransactionBudgetDetail))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' The one-argument form closes the reader once all rows are read.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            ' Each row is passed with False so the item constructor is asked to leave the reader
            ' open for the next Read. The Finally runs even if a row fails, and closes the reader
            ' only when closeAfterRead is set and it is still open.
            While reader.Read
                Me.Add(New TransactionBudgetDetail(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns a copy of this instance of the TransactionBudgetDetailList
    ''' </summary>
    Public Function Copy() As TransactionBudgetDetailList
        Dim mbcl As New TransactionBudgetDetailList
        For Each ent As TransactionBudgetDetail In Me
            mbcl.Add(New TransactionBudgetDetail(ent))
        Next
        Return mbcl
    End Function

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionBudgetDetail)
        Return New MxBusinessObjectDataReader(Of TransactionBudgetDetail)(Me, TransactionBudgetDetail.ReaderPropertyInformation())
    End Function

End Class
