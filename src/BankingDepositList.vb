Imports System.Data.Common
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

''' <summary>
''' Represents a list of BankingDeposit business objects.  Lists are collections of business objects (or in our
''' case, subclasses of MxBusinessObjectBase).  As such, they inherit from System.Collections.Generic.List.
''' </summary>
<Serializable()> Public Class BankingDepositList
    Inherits List(Of BankingDeposit)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of BankingDeposit))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        ' Defaults to closing the reader after all rows are read.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add(New BankingDeposit(reader, False))
            End While
        Finally
            ' Closes only when the reader is still open and closeAfterRead is True; an empty reader
            ' still gets closed.
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
        ' no op or autoclose (but can be used to add to list from several sources)
    End Sub
    ' Creates a generic list of the base entity type
    ' Used when adding entity to PendingChanges list
    Public Function ToBaseList() As List(Of EntityBase)
        ' Adding or removing entries later does not change the returned list, but both lists hold
        ' the same deposit objects.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BankingDeposit)
        Return New MxBusinessObjectDataReader(Of BankingDeposit)(Me, BankingDeposit.ReaderPropertyInformation())
    End Function


    Public Function Copy() As BankingDepositList
        Dim lCopy As New BankingDepositList
        For Each o As BankingDeposit In Me
            ' Each entry is rebuilt rather than shared.
            lCopy.Add(New BankingDeposit(o))
        Next
        Return lCopy
    End Function
End Class
