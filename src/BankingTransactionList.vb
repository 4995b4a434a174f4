' Collects BankingTransaction objects from a reader or from an existing sequence. It offers three
' conversions: a base-typed list, a data reader over the list, and an item-by-item copy. The
' reader constructor closes the reader in a Finally block, so it is closed even when building a
' row throws, unless the caller asked to keep it open.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


#Region "BankingTransactionList"
<Serializable()> _
Public Class BankingTransactionList
    Inherits List(Of BankingTransaction)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of BankingTransaction))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Defaults to closing the reader once all rows are read.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        'Get the resultSet and convert it into a list
        Try
            While reader.Read
                Me.Add(New BankingTransaction(reader, False))
            End While
        Finally
            'close the reader if necessary
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Methods"

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BankingTransaction)
        ' Passes this list and the metadata from BankingTransaction.ReaderPropertyInformation to
        ' the wrapping reader.
        Return New MxBusinessObjectDataReader(Of BankingTransaction)(Me, BankingTransaction.ReaderPropertyInformation())
    End Function

    Public Function Copy() As BankingTransactionList
        Dim result As New BankingTransactionList
        For Each item As BankingTransaction In Me
            ' Each element goes through the BankingTransaction copy constructor, so the new list
            ' holds new objects rather than the original references.
            result.Add(New BankingTransaction(item))
        Next
        Return result
    End Function

#End Region

End Class
#End Region
