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
''' A list of promotion-history rows that can be filled straight from a reader.
''' </summary>
<Serializable()> _
Public Class EmployeePromotionHistoryList
    Inherits List(Of EmployeePromotionHistory)

#Region "Constructor"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EmployeePromotionHistoryList"></see> object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of 
    ''' <see cref="EmployeePromotionHistoryList"></see> object with supplied values 
    ''' from the collection of <see cref="EmployeePromotionHistory"></see>.
    ''' </summary>
    ''' <param name="collection">Collection of <see cref="EmployeePromotionHistory"></see>.</param>
    Public Sub New(ByVal collection As IEnumerable(Of EmployeePromotionHistory))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EmployeePromotionHistoryList"></see> object with supplied values from the <see cref="IDataReader"></see>.
    ''' </summary>
    ''' <param name="reader">IDataReader to initialize from.</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub ' New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EmployeePromotionHistoryList"></see> object
    '''  with supplied values from the <see cref="IDataReader"></see>.
    ''' </summary>
    ''' <param name="reader">IDataReader to initialize from.</param>
    ''' <param name="closeAfterRead">True if the DataReader should be closed after mapping, other wise False.  True is the default in <see cref="New(reader as IDataReader)"/></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' Each row is mapped with closeAfterRead False so the reader stays open for the next Read.
        ' An empty result gives an empty list.
        Try
            While reader.Read()
                Add(New EmployeePromotionHistory(reader, False))
            End While
        Finally
            ' The reader is closed once, after the last row, and only when asked and not already
            ' closed.
            If (Not reader.IsClosed AndAlso closeAfterRead) Then reader.Close()
        End Try
    End Sub ' New

#End Region

    ''' <summary>
    ''' Returns <see cref="EmployeePromotionHistoryList"></see> as List of <see cref="EntityBase"></see>.
    ''' </summary>
    ''' <returns>List of <see cref="EntityBase"></see></returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list holds the same item references, not copies.
        Return New List(Of EntityBase)(ToArray())
    End Function


    Public Function CreateReader() As MxBusinessObjectDataReader(Of EmployeePromotionHistory)
        ' The columns this reader exposes follow
        ' EmployeePromotionHistory.ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of EmployeePromotionHistory)(Me, EmployeePromotionHistory.ReaderPropertyInformation)
    End Function


    Public Function Copy() As EmployeePromotionHistoryList
        Dim newItem As EmployeePromotionHistoryList = New EmployeePromotionHistoryList()
        For Each item As EmployeePromotionHistory In Me
            ' Each item is copied through its copy constructor, so edits to the copy do not reach
            ' the original.
            newItem.Add(New EmployeePromotionHistory(item))
        Next item
        Return newItem
    End Function

End Class ' EmployeePromotionHistoryList

End Namespace
