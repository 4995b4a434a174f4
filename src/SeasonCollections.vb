' Provides two containers for Season objects: SeasonList, a plain list, and SeasonCollection, a
' keyed collection indexed by each season's nullable integer Key. Both load every row of a data
' reader and close it only when asked. SeasonCollection adds range insertion that skips
' duplicates, lookup with a default, and replacement of items in place.
Imports System.Collections.Generic
Imports System.Data
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

< System.Serializable() > _
Public Class SeasonList
  Inherits List(Of Season)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal collection As IEnumerable(Of Season))
    MyBase.New(collection)
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      Do While reader.Read
        Me.Add(New Season(reader, False))
      Loop
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(Me.ToArray)
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of Season)
    Return New MxBusinessObjectDataReader(Of Season)(Me, Season.ReaderPropertyInformation)
  End Function

End Class

< System.Serializable() > _
Public Class SeasonCollection
  Inherits KeyedCollection(Of Integer?, Season)

  ''' <summary>
  ''' Keys must be unique within the collection; adding a second season with an existing key makes
  ''' Add throw ArgumentException.
  ''' </summary>
  Protected Overloads Overrides Function GetKeyForItem(ByVal item As Season) As Integer?
    Return item.Key
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      Do While reader.Read
        Me.Add(New Season(reader, False))
      Loop
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

  Public Function CreateReader() As MxBusinessObjectDataReader(Of Season)
    Return New MxBusinessObjectDataReader(Of Season)(Me, Season.ReaderPropertyInformation)
  End Function

  ''' <summary>
  ''' Checks each key before adding, so seasons whose key is already present are skipped instead of
  ''' raising the duplicate-key error, and the first one kept wins.
  ''' </summary>
  Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of Season))
    For Each season As Season In rangeToAdd
      If Not Me.Contains(season.Key) Then
        Me.Add(season)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Returns the result through value. When the key is missing, value receives defaultValue, which
  ''' is Nothing unless one is given.
  ''' </summary>
  Public Sub TryGetValue(ByVal key As Integer?, ByRef value As Season, Optional ByVal defaultValue As Season = Nothing)
    If Me.Contains(key) Then
      value = Me.Item(key)
    Else
      value = defaultValue
    End If
  End Sub

  Public Sub ChangeItem(ByVal index As Integer, ByVal item As Season)
    Me.SetItem(index, item)
  End Sub

  Public Sub ChangeItem(ByVal item As Season)
    ' IndexOf finds the item using Season's equality. If the item is not present, the index is -1
    ' and SetItem throws ArgumentOutOfRangeException.
    Dim index As Integer = Me.Items.IndexOf(item)
    Me.SetItem(index, item)
  End Sub

End Class
