' Provides a RecipeClassImport list that can be filled from a data reader, passed on as EntityBase
' items, read back through a data reader, or copied.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain


<Serializable> Public Class RecipeClassImportList
    Inherits List(Of RecipeClassImport)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of RecipeClassImport))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        ' The single-argument form closes the reader once all rows are read.
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                Me.Add(New RecipeClassImport(reader, False))
            Loop
        Finally
            ' IsClosed is checked first so an already-closed reader is left alone; when
            ' closeAfterRead is False nothing here closes it, which leaves that to the caller.
            If Not (reader.IsClosed) Then
                If (closeAfterRead = True) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray takes the current items at this moment, and the new list shares those same
        ' objects.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of RecipeClassImport)
        Return New MxBusinessObjectDataReader(Of RecipeClassImport)(Me, RecipeClassImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As RecipeClassImportList
        Dim _list As New RecipeClassImportList
        For Each _entity As RecipeClassImport In Me
            _list.Add(New RecipeClassImport(_entity))
        Next
        Return _list
    End Function
End Class
