Imports RENVATEC.Utilities
Imports System.Collections
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.Inventory
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.BusinessObjects.Inventory.StockCount


namespace   Inventory.StockCount
''' <summary>
''' Every comparer below places Nothing entries last. List.Sort is unstable, so items that compare
''' equal can come out in any order.
''' </summary>
<Serializable()> _
Public Class StockCountLocationItemList
    Inherits List(Of StockCountLocationItem)

#Region "Sort Functions"


    ''' <summary>
    ''' AddressOf picks the private overload whose signature matches Comparison(Of
    ''' StockCountLocationItem); the public Sub of the same name takes no arguments.
    ''' </summary>
    Public Sub SortBySubGroup()
        ' List.Sort with a Comparison delegate reorders this list in place and returns nothing, so
        ' any caller holding a reference to the list sees the new order.
        Me.Sort(AddressOf SortBySubGroup)
    End Sub
    ''' <summary>
    ''' Keys: SortOrder ascending, then StockTakeGroup, then Description. This is the same key
    ''' sequence as SortByGroupDescription.
    ''' </summary>
    Private Function SortBySubGroup(ByVal x As StockCountLocationItem, ByVal y As StockCountLocationItem) As Integer
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        Else
            ' Returning 1 when only x is Nothing ranks x as the greater item, so a list holding
            ' Nothing and an item A sorts to A followed by Nothing.
            If x Is Nothing Then
                Return 1
            Else
                If y Is Nothing Then
                    Return -1
                Else
                    ' SortOrder is compared with < and > rather than by subtracting one value from
                    ' the other, so this branch only ever returns -1 or 1 and cannot overflow.
                    If x.SortOrder < y.SortOrder Then
                        Return -1
                    Else
                        If x.SortOrder > y.SortOrder Then
                            Return 1
                        Else
                            ' Appending "" turns Nothing into an empty string, so a missing group
                            ' and an empty one sort together. String.Compare here follows the
                            ' current culture.
                            Dim Results As Integer = String.Compare(x.StockTakeGroup & "", y.StockTakeGroup & "")
                            ' The group decides before the description does: with equal SortOrder,
                            ' an item in group "A" described "Zinc" still comes before an item in
                            ' group "B" described "Axle".
                            If Not Results = 0 Then Return Results
                            Results = String.Compare(x.Description & "", y.Description & "")
                            Return Results
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' This sort ignores SortOrder and StockTakeGroup, so items from different groups are
    ''' interleaved purely by TravelPath.
    ''' </summary>
    Public Sub SortByTravelPath()
        Me.Sort(AddressOf SortByTravelPath)
    End Sub
    ''' <summary>
    ''' Keys: TravelPath ascending, then Description.
    ''' </summary>
    Private Function SortByTravelPath(ByVal x As StockCountLocationItem, ByVal y As StockCountLocationItem) As Integer
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        Else
            If x Is Nothing Then
                Return 1
            Else
                If y Is Nothing Then
                    Return -1
                Else
                    ' Example: TravelPath 3 "Bolt", TravelPath 3 "Axle" and TravelPath 1 "Nut"
                    ' come out as Nut, Axle, Bolt, because Description breaks only the tie at 3.
                    If x.TravelPath < y.TravelPath Then
                        Return -1
                    Else
                        If x.TravelPath > y.TravelPath Then
                            Return 1
                        Else
                            Return String.Compare(x.Description & "", y.Description & "")
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' This sort is the same as SortByTravelPath, except that SortOrder is checked first.
    ''' </summary>
    Public Sub SortByGroupTravelPath()
        Me.Sort(AddressOf SortByGroupTravelPath)
    End Sub
    ''' <summary>
    ''' Keys: SortOrder, then TravelPath, then Description; StockTakeGroup is not consulted.
    ''' </summary>
    Private Function SortByGroupTravelPath(ByVal x As StockCountLocationItem, ByVal y As StockCountLocationItem) As Integer
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        Else
            If x Is Nothing Then
                Return 1
            Else
                If y Is Nothing Then
                    Return -1
                Else
                    If x.SortOrder < y.SortOrder Then
                        Return -1
                    Else
                        If x.SortOrder > y.SortOrder Then
                            Return 1
                        Else
                            ' Within one SortOrder, items from different StockTakeGroup values are
                            ' mixed by TravelPath, because the group name is never compared here.
                            If x.TravelPath < y.TravelPath Then
                                Return -1
                            Else
                                If x.TravelPath > y.TravelPath Then
                                    Return 1
                                Else
                                    Return String.Compare(x.Description & "", y.Description & "")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The item code is the final key, so items in the same group come out in code order.
    ''' </summary>
    Public Sub SortByGroupItemCode()
        Me.Sort(AddressOf SortByGroupItemCode)
    End Sub
    ''' <summary>
    ''' Keys: SortOrder, then StockTakeGroup, then ItemCode.
    ''' </summary>
    Private Function SortByGroupItemCode(ByVal x As StockCountLocationItem, ByVal y As StockCountLocationItem) As Integer
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        Else
            If x Is Nothing Then
                Return 1
            Else
                If y Is Nothing Then
                    Return -1
                Else
                    If x.SortOrder < y.SortOrder Then
                        Return -1
                    Else
                        If x.SortOrder > y.SortOrder Then
                            Return 1
                        Else
                            Dim Results As Integer = String.Compare(x.StockTakeGroup & "", y.StockTakeGroup & "")
                            If Not Results = 0 Then Return Results
                            ' ItemCode is compared as text, not as a number, so the codes "10" and
                            ' "9" sort as "10" then "9", because the character 1 sorts before 9.
                            Results = String.Compare(x.ItemCode & "", y.ItemCode & "")
                            Return Results
                        End If
                    End If
                End If
            End If
        End If
    End Function

    Public Sub SortByGroupDescription()
        Me.Sort(AddressOf SortByGroupDescription)
    End Sub
    ''' <summary>
    ''' This comparer has the same body as the private SortBySubGroup, so the two public sorts give
    ''' the same order; editing one does not change the other.
    ''' </summary>
    Private Function SortByGroupDescription(ByVal x As StockCountLocationItem, ByVal y As StockCountLocationItem) As Integer
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        Else
            If x Is Nothing Then
                Return 1
            Else
                If y Is Nothing Then
                    Return -1
                Else
                    If x.SortOrder < y.SortOrder Then
                        Return -1
                    Else
                        If x.SortOrder > y.SortOrder Then
                            Return 1
                        Else
                            Dim Results As Integer = String.Compare(x.StockTakeGroup & "", y.StockTakeGroup & "")
                            If Not Results = 0 Then Return Results
                            Results = String.Compare(x.Description & "", y.Description & "")
                            Return Results
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' This sort ignores SortOrder and group, so the whole list is ordered by Description alone.
    ''' </summary>
    Public Sub SortByDescription()
        Me.Sort(AddressOf SortByDescription)
    End Sub
    ''' <summary>
    ''' Description only; Nothing descriptions sort with empty ones.
    ''' </summary>
    Private Function SortByDescription(ByVal x As StockCountLocationItem, ByVal y As StockCountLocationItem) As Integer
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        Else
            If x Is Nothing Then
                Return 1
            Else
                If y Is Nothing Then
                    Return -1
                Else
                    Return String.Compare(x.Description & "", y.Description & "")
                End If
            End If
        End If
    End Function

    Public Sub SortByItemCode()
        Me.Sort(AddressOf SortByItemCode)
    End Sub
    ''' <summary>
    ''' A Nothing ItemCode becomes "", and an empty string sorts ahead of every non-empty code, so
    ''' items with no code come first. Nothing items still go last.
    ''' </summary>
    Private Function SortByItemCode(ByVal x As StockCountLocationItem, ByVal y As StockCountLocationItem) As Integer
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        Else
            If x Is Nothing Then
                Return 1
            Else
                If y Is Nothing Then
                    Return -1
                Else
                    Return String.Compare(x.ItemCode & "", y.ItemCode & "")
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The largest positive variance ends up at index 0.
    ''' </summary>
    Public Sub SortByVarianceQty()
        Me.Sort(AddressOf SortByVarianceQty)
    End Sub
    ''' <summary>
    ''' Descending by signed Variance: values 5, -2 and 0 come out as 5, 0, -2, so large negative
    ''' variances sort last rather than by magnitude. Equal variances have no further key.
    ''' </summary>
    Private Function SortByVarianceQty(ByVal x As StockCountLocationItem, ByVal y As StockCountLocationItem) As Integer
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        Else
            If x Is Nothing Then
                Return 1
            Else
                If y Is Nothing Then
                    Return -1
                Else
                    ' The -1 and 1 results are swapped compared with the ascending sorts, which is
                    ' what makes this order descending. The Nothing checks above are not swapped,
                    ' so Nothing items still sort last.
                    If x.Variance > y.Variance Then
                        Return -1
                    Else
                        If x.Variance < y.Variance Then
                            Return 1
                        Else
                            Return 0
                        End If
                    End If
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' The order follows the signed VarianceValue, not the Variance quantity, so two items with
    ''' equal quantity variance can land far apart.
    ''' </summary>
    Public Sub SortByVarianceValue()
        Me.Sort(AddressOf SortByVarianceValue)
    End Sub


    ''' <summary>
    ''' Descending by VarianceValue, with the same signed ordering and no tie-break as
    ''' SortByVarianceQty.
    ''' </summary>
    Private Function SortByVarianceValue(ByVal x As StockCountLocationItem, ByVal y As StockCountLocationItem) As Integer
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0
        Else
            If x Is Nothing Then
                Return 1
            Else
                If y Is Nothing Then
                    Return -1
                Else
                    ' As in SortByVarianceQty, only the comparison signs are reversed; Nothing
                    ' items stay last, and equal values return 0 with no tie-break.
                    If x.VarianceValue > y.VarianceValue Then
                        Return -1
                    Else
                        If x.VarianceValue < y.VarianceValue Then
                            Return 1
                        Else
                            Return 0
                        End If
                    End If
                End If
            End If
        End If
    End Function


#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates an empty list; items are added later with Add or by one of the other constructors.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The new list holds the sequence's elements in their current order. Sorting this list
    ''' afterwards does not reorder the source sequence.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of StockCountLocationItem))
        MyBase.New(collection)
    End Sub
    ''' <summary>
    ''' Passes True, so the reader is closed once all its rows have been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Expects a reader positioned before its first row. Each row becomes one item read with
    ''' closeAfterRead False so the loop can continue.
    ''' </summary>
    Public Sub New( _
    ByVal reader As IDataReader, _
    ByVal closeAfterRead As Boolean _
  )
        Try
            ' Read moves through the current result set only; any later result sets on the reader
            ' are left unread.
            Do While reader.Read()
                ' The row constructor receives the same reader, so it must read only the current
                ' row and must not advance the reader itself.
                Me.Add(New StockCountLocationItem(reader, False))
            Loop
        Finally
            ' Because this is in Finally, it also runs when a row fails to load, so with
            ' closeAfterRead True the reader is closed on failure as well. The exception still
            ' escapes, and the items built so far go with the failed constructor. The IsClosed
            ' test skips readers that are already closed; with False, the caller keeps the reader
            ' and must close it.
            If Not reader.IsClosed Then If closeAfterRead Then reader.Close()
        End Try
    End Sub

#End Region
#Region " Create Reader "
	''' <summary>
	''' ToArray takes a snapshot, so adding or removing items here later does not change the
	''' returned list. Its elements are the same items, typed as EntityBase.
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(ToArray)
	End Function
	''' <summary>
	''' Unlike ToBaseList, this passes the list itself (Me) to the reader, not a copy, together with
	''' the item type's ReaderPropertyInformation.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of StockCountLocationItem)
		Return New MxBusinessObjectDataReader(Of StockCountLocationItem)(Me, StockCountLocationItem.ReaderPropertyInformation)
	End Function
#End Region
End Class 
End namespace
