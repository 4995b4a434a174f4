Imports Brinofen.Common.Domain

'''<summary>
'''Extends the List(Of LoyaltySchemeCustomerClass) class to include methods and functions specific to a collection of LoyaltySchemeCustomerClass objects.
'''</summary>
<Serializable()> _
Public Class LoyaltySchemeCustomerClassList
  Inherits System.Collections.Generic.List(Of LoyaltySchemeCustomerClass)

#Region " Constructors "

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New()
    'default constructor
  End Sub

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal collection As IEnumerable(Of LoyaltySchemeCustomerClass))
    MyBase.New(collection)
  End Sub

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader)
    ' Closes the reader when done. The two-argument form lets the caller keep it open.
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads every remaining row; no rows gives an empty list. Items are built with closeAfterRead
  ''' False so none of them closes the shared reader mid-loop.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While (reader.Read())
        Me.Add(new LoyaltySchemeCustomerClass(reader, false))
      End While
    Finally
      ' Close runs only on an open reader and only when closeAfterRead is True. Otherwise closing
      ' is left to the caller.
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

#End Region

#Region " Methods "

  ''' <summary>
  ''' The result is a separate list of the same items typed as EntityBase. Changing its membership
  ''' does not change this list.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function ToBaseList() As Generic.List(Of EntityBase)
    Return New Generic.List(Of EntityBase)(ToArray)
  End Function

  '''<summary>
  '''Creates a strongly-typed MxBusinessObjectDataReader, useful for enforcing security, from this collection.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeCustomerClass)
    Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeCustomerClass)(Me, LoyaltySchemeCustomerClass.ReaderPropertyInformation)
  End Function

  '''<summary>
  '''Creates a copy of the current instance LoyaltySchemeCustomerClassList.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function Copy() As LoyaltySchemeCustomerClassList
    ' The copy constructor makes a new instance per entry, so edits to the copy do not reach
    ' these items.
    Dim result As LoyaltySchemeCustomerClassList = New LoyaltySchemeCustomerClassList

    For Each Item As LoyaltySchemeCustomerClass In Me
      result.Add(New LoyaltySchemeCustomerClass(Item))
    Next

    return result
  End Function

#End Region

End Class

'''<summary>
'''Extends the KeyedCollection(Of String, LoyaltySchemeCustomerClass) class to include methods and functions specific to a collection of LoyaltySchemeCustomerClass objects.
'''</summary>
<Serializable> _
Public Class LoyaltySchemeCustomerClassCollection
  Inherits System.Collections.ObjectModel.KeyedCollection(Of String, LoyaltySchemeCustomerClass)

#Region " Constructors "

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' An item with a Nothing Key is kept in order but has no key lookup. A repeated Key makes Add
  ''' throw ArgumentException.
  ''' </summary>
  Protected Overrides Function GetKeyForItem(ByVal item As LoyaltySchemeCustomerClass) As String
    Return item.Key
  End Function

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' If two rows share a Key, Add throws part way, and the reader stays open.
  ''' </summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

    Try
      while (reader.Read())
        Me.Add(new LoyaltySchemeCustomerClass(reader, false))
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
  Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeCustomerClass)
    return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeCustomerClass)(Me, LoyaltySchemeCustomerClass.ReaderPropertyInformation)
  End Function

  '''<summary>
  '''Adds a range of items to the current instance LoyaltySchemeCustomerClassCollection if they do not already exist.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage( "Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Shadows Sub AddRange(ByVal rangeToAdd as IList(Of LoyaltySchemeCustomerClass))

    ' Keys already present are skipped, and so are later repeats within rangeToAdd. A Nothing
    ' Key makes Contains throw ArgumentNullException.
    For Each item as LoyaltySchemeCustomerClass In rangeToAdd
      If Not Contains(item.Key) Then Add(item)
    Next
  End Sub

  '''<summary>
  '''Looks up the LoyaltySchemeCustomerClass object with the given key in the LoyaltySchemeCustomerClassCollection.
  ''' The Key is the comparison field.  Will assign the object to the ref object, otherwise a default object may be passed
  ''' and returned.
  '''</summary>
  Public Sub TryGetValue(ByVal key as String, ByRef value as LoyaltySchemeCustomerClass, Optional ByVal defaultValue as LoyaltySchemeCustomerClass = nothing)
    ' value is assigned on both paths. A missing key gives defaultValue, Nothing by default.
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
  Public Sub ChangeItem(ByVal index As Integer, ByVal item as LoyaltySchemeCustomerClass)
    ' The key lookup follows the replacement. A key already used by another item throws
    ' ArgumentException.
    SetItem(index, item)
  End Sub

  '''<summary>
  '''Modifies a specific item of an existing collection using the specific item.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub ChangeItem(ByVal item as LoyaltySchemeCustomerClass)
    ' IndexOf matches by Equals. An item not in the collection gives -1, and SetItem throws
    ' ArgumentOutOfRangeException.
    Dim index As Integer = Items.IndexOf(item)
    SetItem(index, item)
  End Sub

  '''<summary>
  '''Creates a copy of the current instance LoyaltySchemeCustomerClassCollection.
  '''</summary>
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1002:DoNotExposeGenericLists")> _
  Public Function Copy() As LoyaltySchemeCustomerClassCollection
    ' Each copied instance is added by key, so the result has the same keys as this collection.
    Dim result As LoyaltySchemeCustomerClassCollection = New LoyaltySchemeCustomerClassCollection

    For Each Item As LoyaltySchemeCustomerClass In Me
      result.Add(New LoyaltySchemeCustomerClass(item))
    Next

    return result
  End Function

#End Region

End Class
