' Keeps RecipeImport objects in a list fed from a data reader, with helpers to view them as
' EntityBase, re-read them as a data reader and copy them.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class RecipeImportList
    Inherits List(Of RecipeImport)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Consumes all remaining rows; closeAfterRead defaults to True, and the Finally block closes a
    ''' still-open reader even when an element fails to build.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read()
                Me.Add(New RecipeImport(reader, False))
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
    Public Function CreateReader() As MxBusinessObjectDataReader(Of RecipeImport)
        Return New MxBusinessObjectDataReader(Of RecipeImport)(Me, RecipeImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As RecipeImportList
        Dim _list As New RecipeImportList
        For Each _entity As RecipeImport In Me
            ' Copies are made per element, which gives a separate list.
            _list.Add(New RecipeImport(_entity))
        Next
        Return _list
    End Function
End Class
