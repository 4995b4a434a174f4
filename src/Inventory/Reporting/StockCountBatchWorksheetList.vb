' Loads StockCountBatchWorksheet rows from a data reader, one per Read, and returns them as a
' base-type list or as a reader built with StockCountBatchWorksheet.ReaderPropertyInformation.
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Collections
Imports System.Collections.ObjectModel

Imports RENVATEC.Utilities

Namespace Inventory.Reporting

    <Serializable()> _
    Public Class StockCountBatchWorksheetList
        Inherits List(Of StockCountBatchWorksheet)

        Public Sub New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of StockCountBatchWorksheet))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            Try
                ' Each row is built from the current position; an empty result set leaves the list
                ' empty.
                While reader.Read
                    Me.Add(New StockCountBatchWorksheet(reader, False))
                End While
            Finally
                ' Closes the reader even after a failed row, but only when closeAfterRead is True
                ' and the reader is still open.
                If reader.IsClosed = False AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try

        End Sub

        Public Function ToBaseList() As List(Of EntityBase)

            ' A new list over the same item references; later adds or removals on either list do
            ' not carry over.
            Return New List(Of EntityBase)(Me.ToArray)

        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of StockCountBatchWorksheet)

            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of StockCountBatchWorksheet)(Me, StockCountBatchWorksheet.ReaderPropertyInformation())

        End Function

    End Class

End Namespace
