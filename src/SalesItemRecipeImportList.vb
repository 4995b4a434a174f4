' Gathers SalesItemRecipeImport objects from a data reader into a list and supports widening to
' EntityBase, re-reading as a data reader, and per-element copying.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class SalesItemRecipeImportList
    Inherits List(Of SalesItemRecipeImport)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Reads to the end of the current result set; closeAfterRead defaults to True, and the Finally
    ''' closes an open reader afterwards, also when an exception occurs.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read()
                Me.Add(New SalesItemRecipeImport(reader, False))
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
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemRecipeImport)
        Return New MxBusinessObjectDataReader(Of SalesItemRecipeImport)(Me, SalesItemRecipeImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As SalesItemRecipeImportList
        Dim _list As New SalesItemRecipeImportList
        For Each _entity As SalesItemRecipeImport In Me
            ' Copy builds a new list of new elements, so changes to its membership do not affect
            ' this one.
            _list.Add(New SalesItemRecipeImport(_entity))
        Next
        Return _list
    End Function
End Class
