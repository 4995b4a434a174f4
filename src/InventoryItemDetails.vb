' Maps one inventory item record (item code, introduction date, unit cost, inventory type, closing
' count and extension) onto an EntityBase subclass, plus a list type that fills itself from a data
' reader. An item can be built from field values, from the current row of an IDataReader, from an
' IDictionary, or by copying another item. Each setter writes only on a real change, then clears
' the cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt from the current
' fields when next read. The list calls the item's reader constructor with closeAfterRead False
' and closes the reader itself when done.
Imports System.Collections.Generic
Imports System.Diagnostics.CodeAnalysis
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class InventoryItemDetails
  Inherits EntityBase

  Public Overridable Property ItemCode() As String
    Get
      Return _itemCode
    End Get
    Set(value As String)
      ' Null-aware change test that never calls Equals on a Nothing field. Old Nothing and new "A"
      ' passes the first clause, old "A" and new "B" the second, old "A" and new Nothing the
      ' third. Old "A" and new "A" matches none, so nothing is written and no notification fires.
      If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
        _itemCode = value
        ' Clearing the cache makes Items rebuild from the new field values on its next read;
        ' without it Items would keep returning the old snapshot.
        _items = Nothing
        OnPropertyChanged("ItemCode")
      End If
    End Set
  End Property

  Public Overridable Property IntroductionDate() As DateTime
    Get
      Return _introductionDate
    End Get
    Set(value As DateTime)
      ' A boxed DateTime is never Nothing, so only the Equals clause decides here: assigning the
      ' same date again leaves the field, the cache and notifications untouched.
      If (CObj(_introductionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _introductionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_introductionDate) IsNot Nothing) Then
        _introductionDate = value
        _items = Nothing
        OnPropertyChanged("IntroductionDate")
      End If
    End Set
  End Property

  Public Overridable Property InventoryUnitCost() As Decimal
    Get
      Return _inventoryUnitCost
    End Get
    Set(value As Decimal)
      If (CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing) Then
        _inventoryUnitCost = value
        _items = Nothing
        OnPropertyChanged("InventoryUnitCost")
      End If
    End Set
  End Property

  Public Overridable Property InventoryType() As String
    Get
      Return _inventoryType
    End Get
    Set(value As String)
      If (_inventoryType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryType.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryType IsNot Nothing) Then
        _inventoryType = value
        _items = Nothing
        OnPropertyChanged("InventoryType")
      End If
    End Set
  End Property

  Public Overridable Property ClosingCount() As Decimal
    Get
      Return _closingCount
    End Get
    Set(value As Decimal)
      If (CObj(_closingCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _closingCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_closingCount) IsNot Nothing) Then
        _closingCount = value
        _items = Nothing
        OnPropertyChanged("ClosingCount")
      End If
    End Set
  End Property

  Public Overridable Property Extension() As Decimal
    Get
      Return _extension
    End Get
    Set(value As Decimal)
      If (CObj(_extension) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _extension.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_extension) IsNot Nothing) Then
        _extension = value
        _items = Nothing
        OnPropertyChanged("Extension")
      End If
    End Set
  End Property

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Assigns the backing fields directly instead of going through the properties, so no change
  ''' notification is raised while the object is built.
  ''' </summary>
  Public Sub New( _
    itemCode As String, _
    introductionDate As DateTime, _
    inventoryUnitCost As Decimal, _
    inventoryType As String, _
    closingCount As Decimal, _
    extension As Decimal _
  )
    MyBase.New()
    _itemCode = itemCode
    _introductionDate = introductionDate
    _inventoryUnitCost = inventoryUnitCost
    _inventoryType = inventoryType
    _closingCount = closingCount
    _extension = extension
  End Sub

  Public Sub New(reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads only the row the reader is already on and never calls Read, so the caller must advance
  ''' the reader first and pass False when more rows follow.
  ''' </summary>
  Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
    MyBase.New()
    _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
    _introductionDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "IntroductionDate", MxConstants.DATETIME_NULL)
    _inventoryUnitCost = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "InventoryUnitCost", 0)
    _inventoryType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "InventoryType", Nothing)
    ' A missing closing count or extension becomes -1, while a missing unit cost becomes 0; Empty
    ' uses the same values.
    _closingCount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ClosingCount", -1)
    _extension = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Extension", -1)
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Unlike the reader constructor, missing string keys fall back to String.Empty here rather than
  ''' Nothing, so ItemCode and InventoryType differ in nullness depending on the source.
  ''' </summary>
  Public Sub New(dictionary As IDictionary)
    MyBase.New()
    _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
    _introductionDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "IntroductionDate", MxConstants.DATETIME_NULL)
    _inventoryUnitCost = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "InventoryUnitCost", 0)
    _inventoryType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "InventoryType", String.Empty)
    _closingCount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ClosingCount", -1)
    _extension = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Extension", -1)
  End Sub

  ''' <summary>
  ''' Copies through the setters, so notification fires only where the source differs from a fresh
  ''' instance. For example, ClosingCount 5 raises it, while InventoryUnitCost 0 does not.
  ''' </summary>
  Public Sub New(source As InventoryItemDetails)
    Me.New()
    Me.ItemCode = source.ItemCode
    Me.IntroductionDate = source.IntroductionDate
    Me.InventoryUnitCost = source.InventoryUnitCost
    Me.InventoryType = source.InventoryType
    Me.ClosingCount = source.ClosingCount
    Me.Extension = source.Extension
  End Sub

  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
    Get
      ' Built once and reused until a setter clears it; its keys are the property names.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("ItemCode", _itemCode)
        _items.Add("IntroductionDate", _introductionDate)
        _items.Add("InventoryUnitCost", _inventoryUnitCost)
        _items.Add("InventoryType", _inventoryType)
        _items.Add("ClosingCount", _closingCount)
        _items.Add("Extension", _extension)
      End If
      Return _items
    End Get
  End Property

  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Overloads Shared ReadOnly Property Empty As InventoryItemDetails
    Get
      ' Created on first access and then shared by every caller, so changing a property on the
      ' returned instance changes it for all later callers.
      If (_empty Is Nothing) Then
        Dim emptyInstance As New InventoryItemDetails()
        With emptyInstance
          .ItemCode = String.Empty
          .IntroductionDate = MxConstants.DATETIME_NULL
          .InventoryUnitCost = 0
          .InventoryType = String.Empty
          .ClosingCount = -1
          .Extension = -1
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
    ' A new collection is built on each call. GetProperty returns Nothing for a name that matches
    ' no property, so renaming a property means updating these strings.
    Dim info As New PropertyInfoCollection
    With GetType(InventoryItemDetails)
      info.Add(.GetProperty("ItemCode"))
      info.Add(.GetProperty("IntroductionDate"))
      info.Add(.GetProperty("InventoryUnitCost"))
      info.Add(.GetProperty("InventoryType"))
      info.Add(.GetProperty("ClosingCount"))
      info.Add(.GetProperty("Extension"))
    End With
    Return info
  End Function

  <SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
  Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _introductionDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitCost As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryType As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closingCount As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extension As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As InventoryItemDetails
  Private _items As Dictionary(Of String, Object)

End Class

<Serializable()> _
Public Class InventoryItemDetailsList
  Inherits List(Of InventoryItemDetails)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Each row goes to the item constructor with closeAfterRead False, so the reader stays open for
  ''' the next Read. A result with no rows yields an empty list.
  ''' </summary>
  Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
    MyBase.New()
    Try
      While reader.Read()
        Add(New InventoryItemDetails(reader, False))
      End While
    Finally
      ' Runs even if a row fails to load, so with closeAfterRead True the reader is closed on
      ' success and on exceptions alike.
      If Not reader.IsClosed Then
        If closeAfterRead Then
          reader.Close()
        End If
      End If
    End Try
  End Sub

  ''' <summary>
  ''' The new list holds the same item references, not copies.
  ''' </summary>
  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(ToArray())
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryItemDetails)
    Return New MxBusinessObjectDataReader(Of InventoryItemDetails)(Me, InventoryItemDetails.ReaderPropertyInformation())
  End Function

  Public Function Copy() As InventoryItemDetailsList
    Dim newList As New InventoryItemDetailsList
    ' Each element is cloned with the copy constructor, so the new list can be edited without
    ' touching the originals.
    For Each item As InventoryItemDetails In Me
      newList.Add(New InventoryItemDetails(item))
    Next
    Return newList
  End Function
  
End Class
