Option Explicit On
Option Strict On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Repositories.Interfaces
Imports System.Collections.Generic
Imports RENVATEC.Utilities

''************************************************************************************************* 
''' <summary>
''' Class OrderConfirmationImportItemList
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class OrderConfirmationImportItemList
    Inherits List(Of OrderConfirmationImportItem)

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OrderConfirmationImportItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New()
        MyBase.New()
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OrderConfirmationImportItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of OrderConfirmationImportItem</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader)
        ' This closes the reader after the last row.
        Me.new(reader, True)
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OrderConfirmationImportItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of OrderConfirmationImportItem</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Items get False so that no item closes the reader mid-loop.
        Try
            Do While reader.Read
                MyBase.Add(New OrderConfirmationImportItem(reader, False))
            Loop
        Finally
            ' The reader is closed only when asked and only while it is still open. With False the
            ' caller owns the reader and can call NextResult.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OrderConfirmationImportItemList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="table">DataTable: The rows of the table are used to create a list of OrderConfirmationImportItem</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal table As DataTable)
        ' This creates one item per row, in table order. An empty table gives an empty list.
        For Each row As DataRow In table.Rows
            MyBase.Add(New OrderConfirmationImportItem(row))
        Next
    End Sub

#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        ' This returns a new list of the same item references. Changes to its membership do
        ' not affect this list.
        Return New List(Of EntityBase)(MyBase.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of OrderConfirmationImportItem)
        ' Columns come from OrderConfirmationImportItem.ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of OrderConfirmationImportItem)(Me, OrderConfirmationImportItem.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each item goes through the OrderConfirmationImportItem copy constructor, so the returned
    ''' list holds new item objects, not this list's references.
    ''' </summary>
    Public Function Copy() As OrderConfirmationImportItemList
        Dim copiedList As New OrderConfirmationImportItemList
        For Each bizObject As OrderConfirmationImportItem In Me
            copiedList.Add(New OrderConfirmationImportItem(bizObject))
        Next
        Return copiedList
    End Function

End Class
