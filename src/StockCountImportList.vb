' Builds a list of StockCountImport items from a data reader. It offers the list as a base-entity
' list, a business-object reader over its items, or a new list whose items are made with the
' StockCountImport constructor that takes an existing item.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports RENVATEC.Utilities

<Serializable()> _
Public Class StockCountImportList
    Inherits List(Of StockCountImport)

#Region ".   Constructors   "

    Sub New()

    End Sub

    ''' <summary>
    ''' closeAfterRead defaults to True. Each item is told not to close the reader so the loop can
    ''' keep reading, and the Finally closes it once, even after an error.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read()
                Me.Add(New StockCountImport(reader, closeAfterRead:=False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub


#End Region

#Region ".   Methods   "

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function


#End Region


#Region ".   Services   "

#Region ".   Create Data Reader   "

    Public Function CreateReader() As MxBusinessObjectDataReader(Of StockCountImport)
        Return New MxBusinessObjectDataReader(Of StockCountImport)(Me, StockCountImport.ReaderPropertyInformation)
    End Function


#End Region

#Region ".   Copy   "

    Public Function Copy() As StockCountImportList
        Dim target As New StockCountImportList
        For Each item As StockCountImport In Me
            target.Add(New StockCountImport(item))
        Next
        Return target
    End Function


#End Region

#End Region

End Class '.   StockCountImportList   ################################################################
