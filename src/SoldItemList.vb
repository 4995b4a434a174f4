' Lists SoldItem objects read from a data reader and lets callers widen the list to EntityBase,
' expose it as a data reader, or copy it.
Option Explicit On
Option Strict On
Option Infer On

Imports System
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable> Public Class SoldItemList
    Inherits List(Of SoldItem)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Every remaining row becomes a SoldItem; the Finally closes the reader only if it is open and
    ''' closeAfterRead is True, which is the value the one-argument overload passes.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read()
                Me.Add(New SoldItem(reader, False))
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
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SoldItem)
        Return New MxBusinessObjectDataReader(Of SoldItem)(Me, SoldItem.ReaderPropertyInformation())
    End Function
    Public Function Copy() As SoldItemList
        Dim _list As New SoldItemList
        For Each _entity As SoldItem In Me
            ' Copying goes element by element through the SoldItem copy constructor.
            _list.Add(New SoldItem(_entity))
        Next
        Return _list
    End Function
End Class
