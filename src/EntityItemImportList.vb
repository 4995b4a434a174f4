' Wraps a list of EntityItemImport objects with ways to fill it from a data reader, widen it to
' EntityBase, expose it again as a data reader and copy it. The reader constructors consume every
' remaining row, adding one element per row in reader order.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class EntityItemImportList
    Inherits List(Of EntityItemImport)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of EntityItemImport))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                Me.Add(New EntityItemImport(reader, False))
            Loop
        Finally
            ' The Finally block closes the reader only when it is still open and closeAfterRead is
            ' True, and it runs even if building a row throws; the one-argument overload passes
            ' True.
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
    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityItemImport)
        Return New MxBusinessObjectDataReader(Of EntityItemImport)(Me, EntityItemImport.ReaderPropertyInformation())
    End Function
    Public Function Copy() As EntityItemImportList
        Dim _list As New EntityItemImportList
        For Each _entity As EntityItemImport In Me
            _list.Add(New EntityItemImport(_entity))
        Next
        Return _list
    End Function
End Class
