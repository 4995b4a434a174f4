' Holds StockCountItemImport items loaded from a data reader or taken from any sequence. It
' converts them to a base-entity list, a business-object reader, or a list of items newly
' constructed from the existing ones.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports RENVATEC.Utilities

<Serializable()> _
Public Class StockCountItemImportList
    Inherits List(Of StockCountItemImport)

#Region ".   Constructors   "

    Sub New()

    End Sub
    ''' <summary>
    ''' Fills the list from the sequence through the List constructor, without reading any data.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of StockCountItemImport))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Shorthand that closes the reader when loading ends.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Items are added in reader order, with the reader left open between rows. Passing False hands
    ''' the reader back to the caller still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New StockCountItemImport(reader, closeAfterRead:=False))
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

    Public Function CreateReader() As MxBusinessObjectDataReader(Of StockCountItemImport)
        Return New MxBusinessObjectDataReader(Of StockCountItemImport)(Me, StockCountItemImport.ReaderPropertyInformation)
    End Function


#End Region

#Region ".   Copy   "

    Public Function Copy() As StockCountItemImportList
        Dim target As New StockCountItemImportList
        For Each item As StockCountItemImport In Me
            target.Add(New StockCountItemImport(item))
        Next
        Return target
    End Function


#End Region

#End Region

End Class '.   StockCountItemImportList   ################################################################
