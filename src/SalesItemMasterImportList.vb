' Turns data reader rows into a list of SalesItemMasterImport objects and offers the list again as
' EntityBase items, as a data reader, or as a copy.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class SalesItemMasterImportList
    Inherits List(Of SalesItemMasterImport)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of SalesItemMasterImport))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates to the two-argument constructor with closeAfterRead set to True.
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                Me.Add(New SalesItemMasterImport(reader, False))
            Loop
        Finally
            ' A reader that is already closed is skipped; otherwise it is closed only on request,
            ' and this runs even if a row fails to load.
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
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemMasterImport)
        Return New MxBusinessObjectDataReader(Of SalesItemMasterImport)(Me, SalesItemMasterImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As SalesItemMasterImportList
        Dim _list As New SalesItemMasterImportList
        For Each _entity As SalesItemMasterImport In Me
            ' Each item is rebuilt through its copy constructor, so the two lists can change
            ' independently.
            _list.Add(New SalesItemMasterImport(_entity))
        Next
        Return _list
    End Function
End Class
