Imports Brinofen.Common.Domain

'''<summary>
'''Extends the List(Of LoyaltySchemeClass) class to include methods and functions specific to a collection of LoyaltySchemeClass objects.
'''</summary>
<Serializable()> _
Public Class LoyaltySchemeClassList
  Inherits System.Collections.Generic.List(Of LoyaltySchemeClass)

#Region " Constructors "

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New()
    'default constructor
  End Sub

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal collection As IEnumerable(Of LoyaltySchemeClass))
    MyBase.New(collection)
  End Sub

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader)
    ' Closes the reader after the last row. Pass False to the two-argument form to keep it open.
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads all remaining rows; no rows gives an empty list. closeAfterRead False on each item
  ''' keeps the reader open for the next Read.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While (reader.Read())
        Me.Add(new LoyaltySchemeClass(reader, false))
      End While
    Finally
      ' Close is called only on an open reader and only if asked. Otherwise the caller keeps
      ' ownership.
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

#End Region

#Region " Methods "

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function ToBaseList() As Generic.List(Of EntityBase)
    ' Returns a new list of the same items typed as EntityBase. Adding to or removing from it
    ' leaves this list unchanged.
    Return New Generic.List(Of EntityBase)(ToArray)
  End Function

  '''<summary>
  '''Creates a strongly-typed MxBusinessObjectDataReader, useful for enforcing security, from this collection.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeClass)
    Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeClass)(Me, LoyaltySchemeClass.ReaderPropertyInformation)
  End Function

  '''<summary>
  '''Creates a copy of the current instance LoyaltySchemeClassList.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function Copy() As LoyaltySchemeClassList
    ' Each entry is rebuilt by the copy constructor, so the copy does not hold the original
    ' instances.
    Dim result As LoyaltySchemeClassList = New LoyaltySchemeClassList

    For Each Item As LoyaltySchemeClass In Me
      result.Add(New LoyaltySchemeClass(Item))
    Next

    return result
  End Function

#End Region

End Class

'''<summary>
'''Extends the KeyedCollection(Of System.Int64, LoyaltySchemeClass) class to include methods and functions specific to a collection of LoyaltySchemeClass objects.
'''</summary>
<Serializable> _
Public Class LoyaltySchemeClassCollection
  Inherits System.Collections.ObjectModel.KeyedCollection(Of long, LoyaltySchemeClass)

#Region " Constructors "

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' The key is a plain Long, so every item is indexed. Two items with the same Key make Add
  ''' throw ArgumentException.
  ''' </summary>
  Protected Overrides Function GetKeyForItem(ByVal item As LoyaltySchemeClass) As long
    Return item.Key
  End Function

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' A repeated Key in the rows makes Add throw, leaving a partial collection and an open reader.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

    Try
      while (reader.Read())
        Me.Add(new LoyaltySchemeClass(reader, false))
      End while
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try

  End Sub

#End Region

#Region " Methods "

  '''<summary>
  '''Creates a strongly-typed MxBusinessObjectDataReader, useful for enforcing security, from this collection.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeClass)
    return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeClass)(Me, LoyaltySchemeClass.ReaderPropertyInformation)
  End Function

  '''<summary>
  '''Adds a range of items to the current instance LoyaltySchemeClassCollection if they do not already exist.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage( "Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Shadows Sub AddRange(ByVal rangeToAdd as IList(Of LoyaltySchemeClass))

    ' Keys already present are skipped, including repeats inside rangeToAdd, so the first item
    ' with a key is kept.
    For Each item as LoyaltySchemeClass In rangeToAdd
      If Not Contains(item.Key) Then Add(item)
    Next
  End Sub

  '''<summary>
  '''Looks up the LoyaltySchemeClass object with the given key in the LoyaltySchemeClassCollection.
  ''' The Key is the comparison field.  Will assign the object to the ref object, otherwise a default object may be passed
  ''' and returned.
  '''</summary>
  Public Sub TryGetValue(ByVal key as long, ByRef value as LoyaltySchemeClass, Optional ByVal defaultValue as LoyaltySchemeClass = nothing)
    ' value is always set. An absent key returns defaultValue, which is Nothing unless given.
    If Contains(key) Then
      value = item(key)
    Else
      value = defaultValue
    End If
  End Sub

  '''<summary>
  '''Modifies a specific item of the existing collection.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design","CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub ChangeItem(ByVal index As Integer, ByVal item as LoyaltySchemeClass)
    ' SetItem swaps the entry and its key. Taking a key held by another item throws
    ' ArgumentException.
    SetItem(index, item)
  End Sub

  '''<summary>
  '''Modifies a specific item of an existing collection using the specific item.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub ChangeItem(ByVal item as LoyaltySchemeClass)
    ' The item must be in the collection by Equals. Otherwise the index is -1 and SetItem throws
    ' ArgumentOutOfRangeException.
    Dim index As Integer = Items.IndexOf(item)
    SetItem(index, item)
  End Sub

  '''<summary>
  '''Creates a copy of the current instance LoyaltySchemeClassCollection.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function Copy() As LoyaltySchemeClassCollection
    ' Copies go through the keyed Add, so the result is indexed by the same keys.
    Dim result As LoyaltySchemeClassCollection = New LoyaltySchemeClassCollection

    For Each Item As LoyaltySchemeClass In Me
      result.Add(New LoyaltySchemeClass(item))
    Next

    return result
  End Function

#End Region

End Class
