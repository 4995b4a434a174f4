' Stores RecipeItemImport objects as a list and moves them between data readers and in-memory
' lists, including a widened EntityBase list and a copy.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class RecipeItemImportList
    Inherits List(Of RecipeItemImport)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of RecipeItemImport))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Adds one RecipeItemImport per row in reader order, and with no rows the list stays empty.
    ''' The Finally closes the reader if it is still open and closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                Me.Add(New RecipeItemImport(reader, False))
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
        ' The returned list is new but holds the same objects.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of RecipeItemImport)
        Return New MxBusinessObjectDataReader(Of RecipeItemImport)(Me, RecipeItemImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As RecipeItemImportList
        Dim _list As New RecipeItemImportList
        For Each _entity As RecipeItemImport In Me
            ' Each new element is built from the matching existing one through the copy
            ' constructor.
            _list.Add(New RecipeItemImport(_entity))
        Next
        Return _list
    End Function
End Class
