' Holds InventoryItemMasterImport objects in a list and converts between that list and data
' readers in both directions, with a base-type view and an element-wise copy as well.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class InventoryItemMasterImportList
    Inherits List(Of InventoryItemMasterImport)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of InventoryItemMasterImport))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' The Try/Finally closes a still-open reader when closeAfterRead is True, whether the loop
    ''' ends normally or by an exception, which then propagates to the caller.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                Me.Add(New InventoryItemMasterImport(reader, False))
            Loop
        Finally
            If Not (reader.IsClosed) Then
                If (closeAfterRead = True) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryItemMasterImport)
        ' The returned reader wraps this list itself together with the element type's
        ' ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of InventoryItemMasterImport)(Me, InventoryItemMasterImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As InventoryItemMasterImportList
        Dim _list As New InventoryItemMasterImportList
        For Each _entity As InventoryItemMasterImport In Me
            _list.Add(New InventoryItemMasterImport(_entity))
        Next
        Return _list
    End Function
End Class
