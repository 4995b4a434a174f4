' Fills a List of TransactionStockAdjustExport entities from an open data reader, and offers an
' EntityBase view and a business object data reader over the list.
#If DEBUG Then
#End If

Option Strict On
Option Explicit On

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionStockAdjustExportList
    Inherits List(Of TransactionStockAdjustExport)


#Region " Constructors "

    Public Sub New()
        ' Allow empty collection
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of TransactionStockAdjustExport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads every remaining row, passing closeAfterRead False for each entity. The Finally block
    ''' closes the reader only when asked and still open, also when a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New TransactionStockAdjustExport(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Returns a new list sharing the same element instances.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionStockAdjustExport)

        Return New MxBusinessObjectDataReader(Of TransactionStockAdjustExport)(Me, TransactionStockAdjustExport.ReaderPropertyInformation())
    End Function

#End Region

End Class
