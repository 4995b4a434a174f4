' Holds TransactionEntityFeeSummary objects in a list and in a collection keyed by each item's
' Key, and TransactionEntityFeeSummaryDetail objects in a list. Each of these types fills itself
' from an IDataReader row by row and can be exposed again as an MxBusinessObjectDataReader. The
' summary list and keyed collection also duplicate themselves by passing each item to the
' TransactionEntityFeeSummary constructor that takes a summary.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common

<Serializable()>Public Class TransactionEntityFeeSummaryList
    Inherits List(Of TransactionEntityFeeSummary)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Items are built with False so the reader stays open across rows. The Finally block closes
    ''' the reader only when closeAfterRead is True, and it does so even when a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            Do While reader.Read
                MyBase.Add(New TransactionEntityFeeSummary(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(MyBase.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionEntityFeeSummary)
        Return New MxBusinessObjectDataReader(Of TransactionEntityFeeSummary)(Me, TransactionEntityFeeSummary.ReaderPropertyInformation())
    End Function

    Public Function Copy() As TransactionEntityFeeSummaryList
        Dim returnList As New TransactionEntityFeeSummaryList

        For Each item As TransactionEntityFeeSummary In Me
            returnList.Add(New TransactionEntityFeeSummary(item))
        Next

        Return returnList
    End Function
End Class

<Serializable()>Public Class TransactionEntityFeeSummaryCollection
    Inherits KeyedCollection(Of Long, TransactionEntityFeeSummary)

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The key is taken from each item as it is added. KeyedCollection.Add throws ArgumentException
    ''' for a key already present, so the reader constructor fails on a repeated Key.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As TransactionEntityFeeSummary) As Long
        Return item.Key
    End Function

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            Do While reader.Read
                MyBase.Add(New TransactionEntityFeeSummary(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionEntityFeeSummary)
        Return New MxBusinessObjectDataReader(Of TransactionEntityFeeSummary)(Me, TransactionEntityFeeSummary.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Skips any item whose Key is already present, including repeats within rangeToAdd itself. For
    ''' example, if the collection holds Key 5 and rangeToAdd has Keys 5, 7, 7, only the first 7 is
    ''' added.
    ''' </summary>
    Public Sub AddRange(ByVal rangeToAdd As IList(Of TransactionEntityFeeSummary))
        Using enumerator As IEnumerator(Of TransactionEntityFeeSummary) = rangeToAdd.GetEnumerator
            Do While enumerator.MoveNext
                Dim item As TransactionEntityFeeSummary = enumerator.Current
                If Not Me.Contains(item.Key) Then
                    MyBase.Add(item)
                End If
            Loop
        End Using
    End Sub
    Public Function Copy() As TransactionEntityFeeSummaryCollection
        Dim returnList As New TransactionEntityFeeSummaryCollection

        For Each item As TransactionEntityFeeSummary In Me
            returnList.Add(New TransactionEntityFeeSummary(item))
        Next

        Return returnList
    End Function
End Class

<Serializable()>Public Class TransactionEntityFeeSummaryDetailList
    Inherits List(Of TransactionEntityFeeSummaryDetail)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The reader is closed after the loop whenever it is still open; there is no parameter to keep
    ''' it open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        Do While reader.Read
            MyBase.Add(New TransactionEntityFeeSummaryDetail(reader, False))
        Loop
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(MyBase.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionEntityFeeSummaryDetail)
        ' Passes TransactionEntityFeeSummaryDetail.PropertyInformation() rather than the
        ' ReaderPropertyInformation() call used by the other CreateReader methods.
        Return New MxBusinessObjectDataReader(Of TransactionEntityFeeSummaryDetail)(Me, TransactionEntityFeeSummaryDetail.PropertyInformation())
    End Function
End Class
