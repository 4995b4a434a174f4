Option Strict On
Option Explicit On

Imports System
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.BaseSystem.PromotionPath

Namespace BaseSystem.PromotionPath

''' <summary>
''' A list of path-to-entity links that can be filled straight from a reader.
''' </summary>
<Serializable()> _
Public Class EntityPromotionPathList
    Inherits List(Of EntityPromotionPath)

#Region "Constructor"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EntityPromotionPathList"></see> object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of 
    ''' <see cref="EntityPromotionPathList"></see> object with supplied values 
    ''' from the collection of <see cref="EntityPromotionPath"></see>.
    ''' </summary>
    ''' <param name="collection">Collection of <see cref="EntityPromotionPath"></see>.</param>
    Public Sub New(ByVal collection As IEnumerable(Of EntityPromotionPath))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EntityPromotionPathList"></see> object with supplied values from the <see cref="IDataReader"></see>.
    ''' </summary>
    ''' <param name="reader">IDataReader to initialize from.</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub ' New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EntityPromotionPathList"></see> object
    '''  with supplied values from the <see cref="IDataReader"></see>.
    ''' </summary>
    ''' <param name="reader">IDataReader to initialize from.</param>
    ''' <param name="closeAfterRead">True if the DataReader should be closed after mapping, other wise False.  True is the default in <see cref="New(reader as IDataReader)"/></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' Rows are mapped with closeAfterRead False so the reader stays open between Read calls.
        ' No rows gives an empty list.
        Try
            While reader.Read()
                Add(New EntityPromotionPath(reader, False))
            End While
        Finally
            ' The reader is closed once, at the end, only when asked and not already closed.
            If (Not reader.IsClosed AndAlso closeAfterRead) Then reader.Close()
        End Try
    End Sub ' New

#End Region

    ''' <summary>
    ''' Returns <see cref="EntityPromotionPathList"></see> as List of <see cref="EntityBase"></see>.
    ''' </summary>
    ''' <returns>List of <see cref="EntityBase"></see></returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list shares the same item references.
        Return New List(Of EntityBase)(ToArray())
    End Function


    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityPromotionPath)
        Return New MxBusinessObjectDataReader(Of EntityPromotionPath)(Me, EntityPromotionPath.ReaderPropertyInformation)
    End Function


    Public Function Copy() As EntityPromotionPathList
        Dim newItem As EntityPromotionPathList = New EntityPromotionPathList()
        For Each item As EntityPromotionPath In Me
            ' Each link is copied through its copy constructor, so changing a copy leaves the
            ' original alone.
            newItem.Add(New EntityPromotionPath(item))
        Next item
        Return newItem
    End Function

End Class ' EntityPromotionPathList

End Namespace
