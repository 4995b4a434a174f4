' Stores ValidationDirective objects keyed by their Key, with a duplicate-skipping AddRange, a
' TryGetValue that falls back to a default, replacement by index or by equality, and a data reader
' over the items.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports RENVATEC.Utilities

<Serializable()>
Public Class ValidationDirectiveCollection 
  Inherits KeyedCollection(Of String, ValidationDirective)

  Sub New()
    MyBase.New()
  End Sub

  Protected Overrides Function GetKeyForItem(item As ValidationDirective) As String
    Return item.Key
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of ValidationDirective)
    Return New MxBusinessObjectDataReader(Of ValidationDirective)(Me, ValidationDirective.ReaderPropertyInformation())
  End Function

  Public Sub AddRange(ByVal rangeToAdd As IList(Of ValidationDirective))
    For Each xItem As ValidationDirective In rangeToAdd
      ' Keys already present are skipped, including ones added earlier in this loop, so the first
      ' item with a key wins.
      If Not Me.Contains(xItem.Key) Then
        Me.Add(xItem)
      End If
    Next
  End Sub

  Public Sub TryGetValue(key As String, ByRef value As ValidationDirective, Optional ByVal defaultValue As ValidationDirective = Nothing)
    If Contains(key) Then
      value = Item(key)
    Else
      value = defaultValue
    End If
  End Sub

  Public Sub ChangeItem(index As Integer, item As ValidationDirective)
    Me.SetItem(index, item)
  End Sub

  Public Sub ChangeItem(item As ValidationDirective)
    ' IndexOf matches by equality; if the item is absent it returns -1, which SetItem rejects with
    ' ArgumentOutOfRangeException.
    Dim idx As Integer = Items.IndexOf(item)
    Me.SetItem(idx, item)
  End Sub

End Class
