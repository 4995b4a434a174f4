' Collects BOMRecipeDetail rows from an IDataReader or a DataTable, and hands them on as
' EntityBase items or through an MxBusinessObjectDataReader built from BOMRecipeDetail's property
' list.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Inventory.Reporting
    <Serializable()> _
    Public Class BOMRecipeDetailList
        Inherits List(Of BOMRecipeDetail)

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                ' Read advances before each entity is built, and each entity gets False so it
                ' leaves the reader open; the Finally block closes it only when closeAfterRead is
                ' True and it is still open, even when a row throws.
                While reader.Read()
                    Me.Add(New BOMRecipeDetail(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New BOMRecipeDetail(row))
            Next
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of BOMRecipeDetail)
            Return New MxBusinessObjectDataReader(Of BOMRecipeDetail)(Me, BOMRecipeDetail.ReaderPropertyInformation())
        End Function
    End Class
End Namespace
