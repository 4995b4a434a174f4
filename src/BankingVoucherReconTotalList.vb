' Collects BankingVoucherReconTotal rows from a data reader into a list, and turns the list back
' into a reader over its properties, a list of EntityBase, or a copy.
Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Caching

Imports System.Data
Imports System.Data.SqlClient
Imports RENVATEC.Utilities

<Serializable()> _
Public Class BankingVoucherReconTotalList

    Inherits List(Of BankingVoucherReconTotal)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of BankingVoucherReconTotal))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While (reader.Read())
                ' Passing False keeps the shared reader open for the next Read; the Finally block
                ' alone decides whether to close it, even when an item constructor throws.
                Me.Add(New BankingVoucherReconTotal(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BankingVoucherReconTotal)
        Return New MxBusinessObjectDataReader(Of BankingVoucherReconTotal)(Me, BankingVoucherReconTotal.ReaderPropertyInformation)
    End Function


    Public Function Copy() As BankingVoucherReconTotalList
        Dim list As New BankingVoucherReconTotalList()
        For Each item As BankingVoucherReconTotal In Me
            ' The copy constructor reassigns all nine values through the property setters, so the
            ' copies are separate objects whose later edits do not touch the originals.
            list.Add(New BankingVoucherReconTotal(item))
        Next
        Return list
    End Function

End Class
