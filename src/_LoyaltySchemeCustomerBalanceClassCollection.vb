Imports Brinofen.Common.Domain

'''<summary>
'''Extends the List(Of LoyaltySchemeCustomerBalanceClass) class to include methods and functions specific to a collection of LoyaltySchemeCustomerBalanceClass objects.
'''</summary>
<Serializable()> _
Public Class LoyaltySchemeCustomerBalanceClassList
  Inherits System.Collections.Generic.List(Of LoyaltySchemeCustomerBalanceClass)

#Region " Constructors "

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New()
    'default constructor
  End Sub

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal collection As IEnumerable(Of LoyaltySchemeCustomerBalanceClass))
    MyBase.New(collection)
  End Sub

  ''' <summary>
  ''' Closes the reader when done. Use the two-argument form to keep the reader open.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads every row from the reader's current position; no rows gives an empty list. Each item
  ''' gets closeAfterRead False so it cannot close the reader while the loop still needs it.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While (reader.Read())
        Me.Add(new LoyaltySchemeCustomerBalanceClass(reader, false))
      End While
    Finally
      ' Close is skipped on a reader that is already closed. With closeAfterRead False the caller
      ' still owns the reader and must close it.
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' Builds a new list of the same items, typed as EntityBase. Later adds or removals on either
  ''' list do not change the other.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function ToBaseList() As Generic.List(Of EntityBase)
    Return New Generic.List(Of EntityBase)(ToArray)
  End Function

  '''<summary>
  '''Creates a strongly-typed MxBusinessObjectDataReader, useful for enforcing security, from this collection.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeCustomerBalanceClass)
    ' The reader's columns are the ones ReaderPropertyInformation lists.
    Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeCustomerBalanceClass)(Me, LoyaltySchemeCustomerBalanceClass.ReaderPropertyInformation)
  End Function

  '''<summary>
  '''Creates a copy of the current instance LoyaltySchemeCustomerBalanceClassList.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function Copy() As LoyaltySchemeCustomerBalanceClassList
    ' Each entry goes through the copy constructor, so the result holds new instances, not the
    ' ones in this list.
    Dim result As LoyaltySchemeCustomerBalanceClassList = New LoyaltySchemeCustomerBalanceClassList

    For Each Item As LoyaltySchemeCustomerBalanceClass In Me
      result.Add(New LoyaltySchemeCustomerBalanceClass(Item))
    Next

    return result
  End Function

#End Region

End Class

'''<summary>
'''Extends the KeyedCollection(Of System.Nullable(Of Long), LoyaltySchemeCustomerBalanceClass) class to include methods and functions specific to a collection of LoyaltySchemeCustomerBalanceClass objects.
'''</summary>
<Serializable> _
Public Class LoyaltySchemeCustomerBalanceClassCollection
  Inherits System.Collections.ObjectModel.KeyedCollection(Of System.Nullable(Of long), LoyaltySchemeCustomerBalanceClass)

#Region " Constructors "

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' An item whose Key has no value is stored but cannot be found by key. Two items with the same
  ''' Key make Add throw ArgumentException.
  ''' </summary>
  Protected Overrides Function GetKeyForItem(ByVal item As LoyaltySchemeCustomerBalanceClass) As System.Nullable(Of long)
    Return item.Key
  End Function

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' A repeated Key among the rows makes Add throw. The collection is then partly filled and the
  ''' reader is left open.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

    Try
      while (reader.Read())
        Me.Add(new LoyaltySchemeCustomerBalanceClass(reader, false))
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
  Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeCustomerBalanceClass)
    return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeCustomerBalanceClass)(Me, LoyaltySchemeCustomerBalanceClass.ReaderPropertyInformation)
  End Function

  '''<summary>
  '''Adds a range of items to the current instance LoyaltySchemeCustomerBalanceClassCollection if they do not already exist.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage( "Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Shadows Sub AddRange(ByVal rangeToAdd as IList(Of LoyaltySchemeCustomerBalanceClass))

    ' An item is skipped when its Key is already present, including a repeat within rangeToAdd,
    ' so the first one wins. Contains throws ArgumentNullException for a Key with no value.
    For Each item as LoyaltySchemeCustomerBalanceClass In rangeToAdd
      If Not Contains(item.Key) Then Add(item)
    Next
  End Sub

  '''<summary>
  '''Looks up the LoyaltySchemeCustomerBalanceClass object with the given key in the LoyaltySchemeCustomerBalanceClassCollection.
  ''' The Key is the comparison field.  Will assign the object to the ref object, otherwise a default object may be passed
  ''' and returned.
  '''</summary>
  Public Sub TryGetValue(ByVal key as System.Nullable(Of long), ByRef value as LoyaltySchemeCustomerBalanceClass, Optional ByVal defaultValue as LoyaltySchemeCustomerBalanceClass = nothing)
    ' value is always assigned: the stored item when the key is found, otherwise defaultValue,
    ' which is Nothing unless given.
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
  Public Sub ChangeItem(ByVal index As Integer, ByVal item as LoyaltySchemeCustomerBalanceClass)
    ' SetItem replaces both the entry and its key. A key already held by a different item throws
    ' ArgumentException.
    SetItem(index, item)
  End Sub

  '''<summary>
  '''Modifies a specific item of an existing collection using the specific item.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub ChangeItem(ByVal item as LoyaltySchemeCustomerBalanceClass)
    ' The item must already be in the collection, matched by Equals. Otherwise IndexOf returns
    ' -1 and SetItem throws ArgumentOutOfRangeException.
    Dim index As Integer = Items.IndexOf(item)
    SetItem(index, item)
  End Sub

  '''<summary>
  '''Creates a copy of the current instance LoyaltySchemeCustomerBalanceClassCollection.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function Copy() As LoyaltySchemeCustomerBalanceClassCollection
    ' Add goes through the keyed path, so the new instances are indexed by Key in the result.
    Dim result As LoyaltySchemeCustomerBalanceClassCollection = New LoyaltySchemeCustomerBalanceClassCollection

    For Each Item As LoyaltySchemeCustomerBalanceClass In Me
      result.Add(New LoyaltySchemeCustomerBalanceClass(item))
    Next

    return result
  End Function

#End Region

End Class
