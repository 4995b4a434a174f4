' Stores ScheduledOrderTracker objects under a string key built from the vendor, order class,
' entity and action item IDs, so each key holds at most one tracker. Keys come from the tracker's
' OrderItemInstance. TryAdd skips keys that are already present. GetItem finds a tracker from an
' ActionItemInstance, and SortedList returns a copy ordered by vendor, then by order class.
Imports System.Collections.ObjectModel

<Serializable()> Public Class ScheduledOrderTrackerCollection
    Inherits KeyedCollection(Of String, ScheduledOrderTracker)

    ''' <summary>
    ''' A child action item, whose ActionItemIDParent is not Integer.MinValue, is keyed by its
    ''' parent's ID, so a parent and its children share one key. For example, vendor 5, order class
    ''' 2, entity 10 and parent 7 give "5#2#10#7".
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As ScheduledOrderTracker) As String
        With item.OrderItemInstance
            Return MakeKey(.ActionItem.VendorID, .ActionItem.OrderClassID, .EntityID, If(.ActionItem.ActionItemIDParent = Integer.MinValue, .ActionItem.ActionItemID, .ActionItem.ActionItemIDParent))
        End With
    End Function

    Private Function MakeKey(ByVal vendorID As Long, ByVal orderClassID As Integer, ByVal entityID As Long, ByVal actionItemId As Integer) As String
        Return String.Format("{0}#{1}#{2}#{3}", vendorID, orderClassID, entityID, actionItemId)
    End Function

    ''' <summary>
    ''' Unlike GetKeyForItem, this overload always uses the item's own ActionItemID and ignores any
    ''' parent.
    ''' </summary>
    Private Function MakeKey(ByVal instance As ActionItemInstance) As String
        With instance
            Return MakeKey(.ActionItem.VendorID, .ActionItem.OrderClassID, .EntityID, .ActionItem.ActionItemID)
        End With
    End Function

    Public Sub TryAdd(ByVal item As ScheduledOrderTracker)
        Dim instance = item.OrderItemInstance
        Dim key = GetKeyForItem(item)

        ' A duplicate is dropped silently, so the first tracker added for a key is the one kept.
        If (Not Contains(key)) Then
            Add(item)
        End If
    End Sub

    Public Function GetItem(ByVal instance As ActionItemInstance) As ScheduledOrderTracker
        Dim key As String
        With instance
            ' Applies the same parent-or-own rule as GetKeyForItem, so a child instance finds the
            ' tracker stored under its parent.
            key = MakeKey(.ActionItem.VendorID, .ActionItem.OrderClassID, .EntityID, If(.ActionItem.ActionItemIDParent = Integer.MinValue, .ActionItem.ActionItemID, .ActionItem.ActionItemIDParent))
        End With

        If (Contains(key)) Then
            Return Me(key)
        End If

        ' A missing key gives Nothing instead of the exception the indexer would throw.
        Return Nothing
    End Function

    Public Function SortedList() As ScheduledOrderTrackerList
        Dim sortedTrackers As New ScheduledOrderTrackerList
        sortedTrackers.AddRange(Me)
        sortedTrackers.Sort(New ScheduledOrderTrackerComparer)

        Return sortedTrackers
    End Function

End Class

Public Class ScheduledOrderTrackerComparer
    Implements IComparer(Of ScheduledOrderTracker)

    ''' <summary>
    ''' Orders by vendor first, then by order class within the same vendor.
    ''' </summary>
    Public Function Compare(x As ScheduledOrderTracker, y As ScheduledOrderTracker) As Integer Implements IComparer(Of ScheduledOrderTracker).Compare
        If x.VendorID = y.VendorID Then
            Return x.OrderClassID - y.OrderClassID
        End If

        Return CInt(x.VendorID - y.VendorID)
    End Function
End Class
