' Keeps a list of StandardLinkedItemImport entities filled row by row from a data reader, and
' offers it as a base-entity list, as a data reader, or as an item-by-item copy.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


<Serializable()> Public Class StandardLinkedItemImportList
    Inherits List(Of StandardLinkedItemImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read()
                ' Each row is built with closeAfterRead False so the reader stays open for the
                ' next Read; the Finally closes it once, even if a row throws.
                Me.Add(New StandardLinkedItemImport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of StandardLinkedItemImport)
        Return New MxBusinessObjectDataReader(Of StandardLinkedItemImport)(Me, StandardLinkedItemImport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As StandardLinkedItemImportList
        Dim ret As StandardLinkedItemImportList = New StandardLinkedItemImportList
        For Each item As StandardLinkedItemImport In Me
            ' Each entry is rebuilt through the constructor that takes an existing item.
            ret.Add(New StandardLinkedItemImport(item))
        Next
        Return ret
    End Function
End Class
