Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

''' <summary>
''' The Sales Layout business object.  This object is used to maintain the 
''' link between entity / item groups and is primarily used on the 
''' util_EntityItemGroupLink import
''' </summary>
''' <remarks>
''' Third object to support MEV-22958
''' </remarks>
<Serializable()> _
Public Class EntitySalesLayout
  Inherits MxBusinessObject

#Region " Properties "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityID As Long
  ''' <summary>
  ''' Entity ID
  ''' </summary>
  Public Overridable Property EntityID As Long
    Get
      Return _entityID
    End Get
    Set(value As Long)
      _entityID = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _salesItemGroupID As Long
  ''' <summary>
  ''' Get sales item group id
  ''' </summary>
  Public Overridable Property SalesItemGroupID As Long
    Get
      Return _salesItemGroupID
    End Get
    Set(value As Long)
      _salesItemGroupID = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _salesItemGroupName As String
  ''' <summary>
  ''' Gets the sales item group name
  ''' </summary>
  Public Overridable Property SalesItemGroupName As String
    Get
      Return _salesItemGroupName
    End Get
    Set(value As String)
      _salesItemGroupName = value
      _items = Nothing
    End Set
  End Property

  ''' <summary>
  ''' This is Long here, while EntityChangeLog.SellingArea is Integer. Copying a value above
  ''' Integer.MaxValue (2147483647) from this type into that one overflows.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _sellingArea As Long
  ''' <summary>
  ''' Gets the Selling Area
  ''' </summary>
  Public Overridable Property SellingArea As Long
    Get
      Return _sellingArea
    End Get
    Set(value As Long)
      _sellingArea = value
      _items = Nothing
    End Set
  End Property

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entitySalesLayoutID As Integer
  ''' <summary>
  ''' EntitySalesLayout ID
  ''' </summary>
  Public Overridable Property EntitySalesLayoutID As Integer
    Get
      Return _entitySalesLayoutID
    End Get
    Set(value As Integer)
      _entitySalesLayoutID = value
      _items = Nothing
    End Set
  End Property

  ''' <summary>
  ''' This is one flag for the whole object, unlike EntityChangeLog, which keeps one flag per
  ''' value. Setting the other properties does not set it.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _hasChanged As Boolean
  ''' <summary>
  ''' Indicates if the field has changed.
  ''' </summary>
  Public Overridable Property HasChanged As Boolean
    Get
      Return _hasChanged
    End Get
    Set(value As Boolean)
      _hasChanged = value
      _items = Nothing
    End Set
  End Property


#End Region

  ''' <summary>
  ''' Creates a new instance of the EntitySalesLayout class.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntitySalesLayout class.
  ''' </summary>
  Public Sub New(entityID As Long, salesItemGroupID As Long, salesItemGroupName As String, sellingArea As Long, entitySalesLayoutID As Integer, hasChanged As Boolean)
    ' Fields are assigned directly; a new object has no Items cache to clear yet.
    _entityID = entityID
    _salesItemGroupID = salesItemGroupID
    _salesItemGroupName = salesItemGroupName
    _sellingArea = sellingArea
    _entitySalesLayoutID = entitySalesLayoutID
    _hasChanged = hasChanged
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntitySalesLayout class.
  ''' </summary>
  Public Sub New(ByVal row As DataRow)

    _entityID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
    _salesItemGroupID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "SalesItemGroupID", Long.MinValue)
    ' A missing name falls back to Nothing here and in the reader constructor, but to
    ' String.Empty in the dictionary constructor and in Empty. Callers should therefore test it
    ' with String.IsNullOrEmpty.
    _salesItemGroupName = MxDataUtility.TryGetValueFromRow(Of String)(row, "SalesItemGroupName", Nothing)
    _sellingArea = MxDataUtility.TryGetValueFromRow(Of Long)(row, "SellingArea", Long.MinValue)
    _entitySalesLayoutID = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "EntitySalesLayoutID", Integer.MinValue)
    _hasChanged = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "HasChanged", False)

  End Sub

  ''' <summary>
  ''' Creates a new EntitySalesLayout object from a data reader.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

    ' This reads only the current row and never calls Read, so the reader must already be
    ' positioned. The default closeAfterRead of True closes the reader after this one row.
    _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
    _salesItemGroupID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemGroupID", Long.MinValue)
    _salesItemGroupName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemGroupName", Nothing)
    _sellingArea = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SellingArea", Long.MinValue)
    _entitySalesLayoutID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EntitySalesLayoutID", Integer.MinValue)
    _hasChanged = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "HasChanged", False)
    If closeAfterRead Then reader.Close()

  End Sub

  ''' <summary>
  ''' Creates a new EntitySalesLayout from a dictionary.
  ''' </summary>
  Public Sub New(dictionary As IDictionary)

    _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
    _salesItemGroupID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemGroupID", Long.MinValue)
    _salesItemGroupName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemGroupName", String.Empty)
    _sellingArea = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SellingArea", Long.MinValue)
    _entitySalesLayoutID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EntitySalesLayoutID", Integer.MinValue)
    _hasChanged = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "HasChanged", False)

  End Sub

  Private _items As Dictionary(Of String, Object)
  ''' <summary>
  ''' Dictionary of properties of the class.
  ''' </summary>
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' The dictionary is built once and shared until a setter clears it. Edits to the returned
      ' dictionary are not written back to the fields. Keys must stay unique, because
      ' Dictionary.Add throws on a duplicate.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("EntityID", _entityID)
        _items.Add("SalesItemGroupID", _salesItemGroupID)
        _items.Add("SalesItemGroupName", _salesItemGroupName)
        _items.Add("SellingArea", _sellingArea)
        _items.Add("EntitySalesLayoutID", _entitySalesLayoutID)
        _items.Add("HasChanged", _hasChanged)
      End If
      Return _items
    End Get
  End Property

  ''' <summary>
  ''' Every caller shares this one instance, so its properties must not be set.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As EntitySalesLayout
  ''' <summary>
  ''' Empty entity sales layout
  ''' </summary>
  Public Shared ReadOnly Property Empty() As EntitySalesLayout
    Get
      If _empty Is Nothing Then
        ' The numbers are set to MinValue explicitly because a parameterless New leaves them at
        ' 0, which differs from the load constructors' fallbacks.
        Dim emptyInstance As New EntitySalesLayout
        With emptyInstance
          .EntityID = Long.MinValue
          .SalesItemGroupID = Long.MinValue
          .SalesItemGroupName = String.Empty
          .SellingArea = Long.MinValue
          .EntitySalesLayoutID = Integer.MinValue
          .HasChanged = False
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Gets a list of properties and descriptions for the EntitySalesLayout object
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection

    ' Properties are looked up by name, so a renamed property with a stale string gives Nothing
    ' in this list. This order is the order CreateReader passes on.
    Dim propList As New PropertyInfoCollection
    Dim objType As Type = GetType(EntitySalesLayout)

    propList.Add(objType.GetProperty("EntityID"))
    propList.Add(objType.GetProperty("SalesItemGroupID"))
    propList.Add(objType.GetProperty("SalesItemGroupName"))
    propList.Add(objType.GetProperty("SellingArea"))
    propList.Add(objType.GetProperty("EntitySalesLayoutID"))
    propList.Add(objType.GetProperty("HasChanged"))

    Return propList

  End Function

  ''' <summary>
  ''' Gets a list of properties for the EntitySalesLayout object.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

    Return PropertyInformation()

  End Function


End Class

''' <summary>
''' List of EntitySalesLayout objects.
''' </summary>
<Serializable()> _
Public Class EntitySalesLayoutList
  Inherits List(Of EntitySalesLayout)

  ''' <summary>
  ''' Creates a new empty instance of the EntitySalesLayoutList class.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntitySalesLayoutList class.
  ''' </summary>
  Public Sub New(reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
    ' Each row is read with closeAfterRead False so the reader stays open, and an empty reader
    ' gives an empty list. With closeAfterRead False, the caller still has to close the reader.
    Try
      Do While reader.Read
        Me.Add(New EntitySalesLayout(reader, False))
      Loop
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then reader.Close()
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Creates a new instance of the EntitySalesLayoutList class.
  ''' </summary>
  Public Sub New(table As DataTable)
    Dim row As DataRow
    For Each row In table.Rows
      Me.Add(New EntitySalesLayout(row))
    Next
  End Sub

  ''' <summary>
  ''' Converts the list of EntitySalesLayout objects into a list of MxBusinessObject.
  ''' </summary>
  Public Function ToBusinessObjectList() As List(Of MxBusinessObject)

    ' The new list holds the same objects, not copies.
    Return New List(Of MxBusinessObject)(Me.ToArray())

  End Function

  ''' <summary>
  ''' Creates a data reader for the list of objects.
  ''' </summary>
  Public Function CreateReader() As MxBusinessObjectDataReader(Of EntitySalesLayout)

    Return New MxBusinessObjectDataReader(Of EntitySalesLayout)(Me, EntitySalesLayout.ReaderPropertyInformation)

  End Function

End Class
