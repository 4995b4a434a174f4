' A serializable list of TransactionCashDeposit filled from a collection, an IDataReader or a
' DataTable, able to produce an EntityBase list, an MxBusinessObjectDataReader over its items, or
' a copy whose items are new objects.
Imports System.Data
Imports System.Collections.Generic

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<System.Serializable()> _
Public Class TransactionCashDepositList
    Inherits System.Collections.Generic.List(Of TransactionCashDeposit)

#Region " Constructor(s) "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of TransactionCashDeposit))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            While reader.Read
                ' False keeps each deposit constructor from being asked to close the reader. The
                ' Finally runs even when a row fails, and closes the reader only if closeAfterRead
                ' is True and it is still open.
                Me.Add(New TransactionCashDeposit(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        ' Adds one deposit per row in table order, so an empty table gives an empty list.
        For Each row As DataRow In table.Rows
            Me.Add(New TransactionCashDeposit(row))
        Next
    End Sub

#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionCashDeposit)
        Return New MxBusinessObjectDataReader(Of TransactionCashDeposit)(Me, TransactionCashDeposit.ReaderPropertyInformation)
    End Function

    Public Function Copy() As TransactionCashDepositList
        Dim mbcl As New TransactionCashDepositList
        For Each ent As TransactionCashDeposit In Me
            mbcl.Add(New TransactionCashDeposit(ent))
        Next
        Return mbcl
    End Function

End Class
