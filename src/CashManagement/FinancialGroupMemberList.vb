' Holds FinancialGroupMember entities in a serializable list that can be filled row by row from an
' IDataReader, copied as EntityBase items, or handed back out through MxBusinessObjectDataReader.
Imports System.Collections.Generic
Imports System.Messaging
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

Namespace CashManagement


    <Serializable()> _
    Public Class FinancialGroupMemberList
        Inherits List(Of FinancialGroupMember)


#Region " Constructors "

        'Allow for anonymous constructors that use object initializers
        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of FinancialGroupMember))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' Defaults to closing the reader after the last row.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                ' An empty result set leaves the list empty; each row becomes one entity, kept in
                ' reader order.
                While reader.Read()
                    Me.Add(New FinancialGroupMember(reader, False))
                End While
            Finally
                ' Runs even if Read or an entity constructor throws; an already closed reader is
                ' left alone.
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

#End Region

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of FinancialGroupMember)
            Return New MxBusinessObjectDataReader(Of FinancialGroupMember)(Me, FinancialGroupMember.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
