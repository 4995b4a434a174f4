' Loads StandardLinkedClassImport objects from a data reader into a list and gives base-type,
' data-reader and copy views of it.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class StandardLinkedClassImportList
    Inherits List(Of StandardLinkedClassImport)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Each Read advance adds one element; closeAfterRead defaults to True, and the reader, if
    ''' still open, is closed in the Finally whether or not reading succeeds.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read()
                Me.Add(New StandardLinkedClassImport(reader, False))
            Loop
        Finally
            If Not (reader.IsClosed) Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    Public Function ToBaseList() As List(Of EntityBase)
        ' The result is a new EntityBase list holding the same objects, so an edit to an item
        ' shows through both lists.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of StandardLinkedClassImport)
        Return New MxBusinessObjectDataReader(Of StandardLinkedClassImport)(Me, StandardLinkedClassImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As StandardLinkedClassImportList
        Dim _list As New StandardLinkedClassImportList
        For Each _entity As StandardLinkedClassImport In Me
            _list.Add(New StandardLinkedClassImport(_entity))
        Next
        Return _list
    End Function
End Class
