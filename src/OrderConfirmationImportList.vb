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
''' Class OrderConfirmationImportList
''' </summary>
''************************************************************************************************* 
<Serializable()> _
Public Class OrderConfirmationImportList
    Inherits List(Of OrderConfirmationImport)

#Region " Constructor(s) "

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OrderConfirmationImportList class.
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
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OrderConfirmationImportList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="reader">IDataReader: The first result set of the reader is returned as a list of OrderConfirmationImport</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Items get False so that the reader stays open for the loop. closeAfterRead defaults
        ' to True.
        Try
            Do While reader.Read
                MyBase.Add(New OrderConfirmationImport(reader, False))
            Loop
        Finally
            ' The reader is closed only when asked and only while it is still open. With False the
            ' caller can move to the next result set.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''*************************************************************************************************
    ''' <summary>
    ''' Initializes a new instance of the Brinofen.BusinessObjects.OrderConfirmationImportList class.
    ''' </summary>
    ''-------------------------------------------------------------------------------------------------
    ''' <param name="table">DataTable: The rows of the table are used to create a list of OrderConfirmationImport</param>
    ''-------------------------------------------------------------------------------------------------
    ''' <remarks>
    ''' </remarks>
    ''*************************************************************************************************
    Public Sub New(ByVal table As DataTable)
        ' This creates one item per row, in table order. An empty table gives an empty list.
        For Each row As DataRow In table.Rows
            MyBase.Add(New OrderConfirmationImport(row))
        Next
    End Sub

#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        ' This returns a new list of the same item references.
        Return New List(Of EntityBase)(MyBase.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of OrderConfirmationImport)
        ' Columns come from OrderConfirmationImport.ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of OrderConfirmationImport)(Me, OrderConfirmationImport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each item is passed to the OrderConfirmationImport copy constructor, so the new list
    ''' holds new item objects, not this list's references.
    ''' </summary>
    Public Function Copy() As OrderConfirmationImportList
        Dim copiedList As New OrderConfirmationImportList
        For Each bizObject As OrderConfirmationImport In Me
            copiedList.Add(New OrderConfirmationImport(bizObject))
        Next
        Return copiedList
    End Function

End Class
