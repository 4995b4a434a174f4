Namespace Global.Brinofen.Common.Collections

    ''' <summary>
    ''' A keyed collection that also adds a range of items; an item whose key is already held is skipped.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class KeyedCollection(Of TKey, TItem)
        Inherits System.Collections.ObjectModel.KeyedCollection(Of TKey, TItem)

        Public Sub AddRange(ByVal items As IEnumerable(Of TItem))
            If items Is Nothing Then Return
            For Each item As TItem In items.ToList()
                If Not Contains(GetKeyForItem(item)) Then Add(item)
            Next
        End Sub

    End Class

End Namespace
