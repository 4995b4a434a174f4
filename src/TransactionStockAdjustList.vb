' Holds a list of TransactionStockAdjust items, filled from a collection or from every remaining
' row of a data reader. It can also return the same items as an EntityBase list or as a reader
' over them.
Imports System.Collections.Generic
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports System.Data
Imports System.Data.SqlClient

Imports System.Xml.Serialization
Imports Brinofen.Common.Utilities
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data.DataHelper

<Serializable()> _
Public Class TransactionStockAdjustList : Inherits List(Of TransactionStockAdjust)
    Public Sub New()

    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of TransactionStockAdjust))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each item is built with False so it leaves the reader open for the next Read. The Finally
    ''' block runs even when an item throws, and closes the reader only if closeAfterRead is True
    ''' and the reader is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New TransactionStockAdjust(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead = True Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function
    ''' <summary>
    ''' The reader's columns come from TransactionStockAdjust.ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionStockAdjust)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionStockAdjust)(Me, TransactionStockAdjust.ReaderPropertyInformation)
    End Function
End Class
