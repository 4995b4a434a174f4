' Collects EntitySalesItemImport rows from a data reader into a list that can also be widened to
' EntityBase, re-exposed as a data reader through ReaderPropertyInformation, or copied element by
' element.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class EntitySalesItemImportList
    Inherits List(Of EntitySalesItemImport)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Reads until Read returns False; closeAfterRead defaults to True when omitted, and the
    ''' Finally closes a still-open reader even if building an element throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read()
                Me.Add(New EntitySalesItemImport(reader, False))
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
        ' The new list holds the same element objects, not copies of them.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntitySalesItemImport)
        Return New MxBusinessObjectDataReader(Of EntitySalesItemImport)(Me, EntitySalesItemImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As EntitySalesItemImportList
        Dim _list As New EntitySalesItemImportList
        For Each _entity As EntitySalesItemImport In Me
            _list.Add(New EntitySalesItemImport(_entity))
        Next
        Return _list
    End Function
End Class
