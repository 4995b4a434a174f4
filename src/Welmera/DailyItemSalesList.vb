' Collects DailyItemSales objects from a data reader, from a DataTable or from another sequence.
' It can also hand the list back out as a list of the base entity type or as an
' MxBusinessObjectDataReader described by DailyItemSales.ReaderPropertyInformation.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

Namespace Welmera

    <Serializable()> _
    Public Class DailyItemSalesList
        Inherits List(Of DailyItemSales)

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal collection As IEnumerable(Of DailyItemSales))
            MyBase.New(collection)
        End Sub
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader once every row has been read.
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    ' Each item is built with False so that it does not close the shared reader
                    ' after the first row, which would end the loop.
                    Me.Add(New DailyItemSales(reader, False))
                End While
            Finally
                ' The Finally block also runs when an item constructor throws, so a reader this
                ' list owns is still closed. A reader with no rows yields an empty list.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New DailyItemSales(row))
            Next
        End Sub

#End Region

#Region "Public Methods"

        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            ' The new list holds the same item objects, so adding to it or removing from it leaves
            ' this list unchanged.
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function
        Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyItemSales)
            Return New MxBusinessObjectDataReader(Of DailyItemSales)(Me, DailyItemSales.ReaderPropertyInformation)
        End Function

#End Region

    End Class

End Namespace
