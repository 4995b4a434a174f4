' Holds LoyaltyTenVisitYetToBeEarned objects loaded from a data reader or from every row of a
' DataTable, and can expose them as a base-entity list, a business-object data reader or an
' independent copy.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

Namespace Loyalty
<Serializable()> _
Public Class LoyaltyTenVisitYetToBeEarnedList
    Inherits List(Of LoyaltyTenVisitYetToBeEarned)

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the reader stays open for the next Read; the
    ''' Finally closes it once, even after an error, but only when requested and when it is still
    ''' open.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New LoyaltyTenVisitYetToBeEarned(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds one entity per row in table order; an empty table yields an empty list.
    ''' </summary>
    Public Sub New(table As DataTable)

        For Each row As DataRow In table.Rows

            MyBase.Add(New LoyaltyTenVisitYetToBeEarned(row))

        Next

    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyTenVisitYetToBeEarned)
        Return New MxBusinessObjectDataReader(Of LoyaltyTenVisitYetToBeEarned)(Me, LoyaltyTenVisitYetToBeEarned.ReaderPropertyInformation())
    End Function

    Public Function Copy() As LoyaltyTenVisitYetToBeEarnedList
        Dim listCopy As New LoyaltyTenVisitYetToBeEarnedList
        For Each it As LoyaltyTenVisitYetToBeEarned In Me
            listCopy.Add(New LoyaltyTenVisitYetToBeEarned(it))
        Next
        Return listCopy
    End Function
End Class
End Namespace
