' Holds action item instances in a list and adds lookups by calendar day, a sort by entity then
' date, and a capped merge of two date-ordered lists. Copy makes new instances through the copy
' constructor, which leaves each copy's parent unset.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class ActionItemInstanceList
    Inherits List(Of ActionItemInstance)

    ''' <summary>
    ''' Matches by calendar day and ActionItemID, ignoring time; an instance at 08:00 matches an
    ''' entry of the same item at 17:00 that day.
    ''' </summary>
    Public Function ContainsInstance(ByVal instance As ActionItemInstance) As Boolean
        For Each item As ActionItemInstance In Me
            If instance.ActionItemDate.Date = item.ActionItemDate.Date AndAlso instance.ActionItemID = item.ActionItemID Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Compares the instance's current day with each entry's OriginalDate day, so it finds an entry
    ''' of the same item first scheduled for this day even after its date moved.
    ''' </summary>
    Public Function ContainsModifiedInstance(ByVal instance As ActionItemInstance) As Boolean
        For Each item As ActionItemInstance In Me
            If instance.ActionItemDate.Date = item.OriginalDate.Date AndAlso instance.ActionItemID = item.ActionItemID Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Day match only, across every item and entity.
    ''' </summary>
    Public Function ContainsInstanceWithSameDate(ByVal instance As ActionItemInstance) As Boolean
        For Each item As ActionItemInstance In Me
            If instance.ActionItemDate.Date = item.ActionItemDate.Date Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns a new sorted list on each read and leaves this list's order unchanged.
    ''' </summary>
    Public ReadOnly Property SortedByEntityAndDate As ActionItemInstanceList

        Get
            Dim list As New ActionItemInstanceList
            list.AddRange(Me)
            list.Sort(New ActionItemInstanceEntityDateSorter()) 'This gives us the sorted by Entity and Date
            Return list
        End Get

    End Property

    ''' <summary>
    ''' Steps through both lists as a merge sort does, so both must already be in ascending
    ''' ActionItemDate order, and stops at maxResults items. When two dates are exactly equal only
    ''' the other list's item is skipped, so this list's entry is kept; maxResults of 0 or less
    ''' returns an empty list.
    ''' </summary>
    Public Function Merge(ByVal otherList As ActionItemInstanceList, ByVal maxResults As Integer) As ActionItemInstanceList

        Dim mergedList As New ActionItemInstanceList()
        Dim myIndex As Integer = 0
        Dim otherIndex As Integer = 0
        Do While mergedList.Count < maxResults AndAlso myIndex < Me.Count AndAlso otherIndex < otherList.Count
            If Me.Item(myIndex).ActionItemDate = otherList.Item(otherIndex).ActionItemDate Then
                'Same day
                otherIndex += 1
            ElseIf Me.Item(myIndex).ActionItemDate < otherList.Item(otherIndex).ActionItemDate Then
                mergedList.Add(Me.Item(myIndex))
                myIndex += 1
            ElseIf Me.Item(myIndex).ActionItemDate > otherList.Item(otherIndex).ActionItemDate Then
                mergedList.Add(otherList(otherIndex))
                otherIndex += 1
            End If
        Loop
        If mergedList.Count < maxResults Then
            If myIndex < Me.Count Then
                ' Copies at most the remaining quota: with maxResults 5, three items merged and
                ' myIndex 2 in a list of 10, i runs from 2 to 3 and the result reaches 5.
                For i As Integer = myIndex To Math.Min(Me.Count, myIndex + maxResults - mergedList.Count) - 1
                    mergedList.Add(Me.Item(i))
                Next
            ElseIf otherIndex < otherList.Count Then
                For i As Integer = otherIndex To Math.Min(otherList.Count, otherIndex + maxResults - mergedList.Count) - 1
                    mergedList.Add(otherList.Item(i))
                Next
            End If
        End If

        Return mergedList
    End Function

#Region "Code Generated"


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ActionItemInstance))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds one instance per row, each also reading its parent from that row, without closing per
    ''' row; the Finally block closes the reader when requested even if a row fails.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New ActionItemInstance(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ActionItemInstance)
        Return New MxBusinessObjectDataReader(Of ActionItemInstance)(Me, ActionItemInstance.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each entry is a new instance with copied values, so edits to the copy leave the originals
    ''' untouched.
    ''' </summary>
    Public Function Copy() As ActionItemInstanceList
        Dim newCopy As New ActionItemInstanceList
        For Each ai As ActionItemInstance In Me
            newCopy.Add(New ActionItemInstance(ai))
        Next
        Return newCopy
    End Function

#End Region
End Class
