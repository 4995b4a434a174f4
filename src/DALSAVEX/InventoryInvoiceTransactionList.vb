Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace DALSAVEX
    ''' <summary>
    ''' A list of invoice transaction lines loaded from a data reader or another collection and
    ''' exposed back as a reader wrapper.
    ''' </summary>
    <Serializable()> _
    Public Class InventoryInvoiceTransactionList
        Inherits List(Of InventoryInvoiceTransaction)

#Region " Constructor(s) "

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constuctor that takes in a IEnumerable of type InventoryInvoiceTransaction
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal collection As IEnumerable(Of InventoryInvoiceTransaction))
            ' The given collection is copied, so later changes to it do not affect this list.
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Constructor that takes in a IDataReader.  Calls the other 
        ''' constructor with a IDataReader and set closeAfterRead Boolean
        ''' to True.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Constructor that takes in a IDataReader and closeAfterRead.
        ''' </summary>
        ''' <param name="reader">IDataReader</param>
        ''' <param name="closeAfterRead">closed after read indicator</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While (reader.Read)
                    ' Items are built with closeAfterRead False so the loop can keep calling Read.
                    MyBase.Add(New InventoryInvoiceTransaction(reader, False))
                End While
            Finally
                ' The reader is closed once, after the last row, and only if it is still open and
                ' closeAfterRead is True.
                If (Not reader.IsClosed) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region " Methods "

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>
        ''' Creates a IDataReader which wraps this collection.
        ''' </summary>
        ''' <returns>Reader MxBusinessObjectDataReader(Of InventoryInvoiceTransaction)</returns>
        ''' <remarks></remarks>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryInvoiceTransaction)
            Return New MxBusinessObjectDataReader(Of InventoryInvoiceTransaction)(Me, InventoryInvoiceTransaction.ReaderPropertyInformation())
        End Function

#End Region

    End Class
End Namespace
