' Gathers OfflineValues entities from a collection or an IDataReader. It offers them as an
' EntityBase list, as a data reader whose columns come from
' OfflineValues.ReaderPropertyInformation, or as a copy holding new OfflineValues objects.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities

<Serializable()> _
Public Class OfflineValuesList : Inherits List(Of OfflineValues)
#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of OfflineValues))
        MyBase.new(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Passes False to each entity so the reader stays open between rows. Closing is left to this
    ''' constructor's Finally block and its closeAfterRead flag, which the one-argument overload
    ''' sets to True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While (reader.Read())
                Me.Add(New OfflineValues(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub
#End Region

#Region "List Methods"
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of OfflineValues)
        Return New MxBusinessObjectDataReader(Of OfflineValues)(Me, OfflineValues.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Each element is rebuilt through the OfflineValues copy constructor, so changing FloatValue
    ''' on an item in the copy leaves the original item untouched.
    ''' </summary>
    Public Function Copy() As OfflineValuesList
        Dim _list As New OfflineValuesList()
        For Each _item As OfflineValues In Me
            _list.Add(New OfflineValues(_item))
        Next
        Return _list
    End Function
#End Region

End Class
