''' <summary>
''' Holds one sync record: an entity ID, a type string, a header ID, a sync token, a creation time
''' and an optional update time. It can be built from explicit values, a data reader row, a
''' dictionary or another instance. Every property setter discards the cached Items dictionary, so
''' the next read of Items rebuilds it from the current fields. A shared Empty instance holds the
''' same placeholder values the dictionary constructor passes. PropertyInformation lists the six
''' properties by reflection so that readers can be built over lists of these objects.
''' </summary>
<Serializable()> _
Public Class LiveSync
  Inherits MxBusinessObject

#Region " Declarations "
  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New()
  End Sub


  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(entityID As Long, type As String , headerID As Integer , syncToken As System.Guid , created As DateTime , updated As Nullable(Of DateTime) )
    ' Writes the backing fields directly rather than through the setters; _items has not been
    ' built yet, so Items picks up these values on its first read.
    Me._entityID = entityID
    Me._type = type
    Me._headerID = headerID
    Me._syncToken = syncToken
    Me._created = created
    Me._updated = updated
  End Sub


  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
    ' Each column falls back to a placeholder: Long.MinValue, Int32.MinValue, New Guid,
    ' DATETIME_NULL or an empty Nullable. Type falls back to Nothing here but to String.Empty in
    ' the dictionary constructor and in Empty, so a missing Type can come out differently
    ' depending on the source.
    Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
    Me._type = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
    Me._headerID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "HeaderID", Int32.MinValue)
    Me._syncToken = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SyncToken", New System.Guid)
    Me._created = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Created", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
    Me._updated = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Updated", New System.Nullable(Of DateTime))
    ' Closing defaults to True; LiveSyncList passes False so that one reader can be advanced row
    ' by row across many instances.
    If closeAfterRead Then reader.Close()
  End Sub

  <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1026:DefaultParametersShouldNotBeUsed")> _
  Public Sub New(dictionary As IDictionary)
    Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
    Me._type = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Type", String.Empty)
    Me._headerID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "HeaderID", Int32.MinValue)
    Me._syncToken = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SyncToken", New System.Guid)
    Me._created = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Created", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
    Me._updated = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Updated", New System.Nullable(Of DateTime))
  End Sub

  ''' <summary>
  ''' Copies through the property setters, so each assignment clears _items and the copy builds its
  ''' own Items dictionary rather than sharing the source's.
  ''' </summary>
  Public Sub New(source As LiveSync)
    Entityid = source.EntityID
    Type = source.Type
    Headerid = source.HeaderID
    Synctoken = source.SyncToken
    Created = source.Created
    Updated = source.Updated
  End Sub
#End Region

#Region " Properties "

  <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
  Private _entityID As Long
  Public  Overridable Property EntityID() As Long
    Get
      Return Me._entityID
    End Get
    Set(ByVal Value As Long)
      Me._entityID = Value
      ' Dropping the cached dictionary keeps Items in step with the fields. Every setter below
      ' does the same, so any new property needs this line too.
      Me._items = Nothing
    End Set
  End Property

  <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
  Private _type As String
  Public  Overridable Property Type() As String
    Get
      Return Me._type
    End Get
    Set(ByVal Value As String)
      Me._type = Value
      Me._items = Nothing
    End Set
  End Property

  <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
  Private _headerID As Integer
  Public  Overridable Property HeaderID() As Integer
    Get
      Return Me._headerID
    End Get
    Set(ByVal Value As Integer)
      Me._headerID = Value
      Me._items = Nothing
    End Set
  End Property

  <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
  Private _syncToken As System.Guid
  Public  Overridable Property SyncToken() As System.Guid
    Get
      Return Me._syncToken
    End Get
    Set(ByVal Value As System.Guid)
      Me._syncToken = Value
      Me._items = Nothing
    End Set
  End Property

  <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
  Private _created As DateTime
  Public  Overridable Property Created() As DateTime
    Get
      Return Me._created
    End Get
    Set(ByVal Value As DateTime)
      Me._created = Value
      Me._items = Nothing
    End Set
  End Property

  <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
  Private _updated As Nullable(Of DateTime)
  Public  Overridable Property Updated() As Nullable(Of DateTime)
    Get
      Return Me._updated
    End Get
    Set(ByVal Value As Nullable(Of DateTime))
      Me._updated = Value
      Me._items = Nothing
    End Set
  End Property

#End Region

#Region " Data Objects "

  ''' <summary>
  ''' Lazily built snapshot of the six fields, keyed by property name; Nothing means it is not built
  ''' yet or is stale.
  ''' </summary>
  Private _items As System.Collections.Generic.Dictionary(Of String, Object)

  <System.Xml.Serialization.XmlIgnore> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    get
      ' Rebuilds only when construction or a setter left the cache empty. The cached dictionary
      ' itself is returned, so edits a caller makes to it are seen by later reads until the next
      ' setter call discards it, and such edits never reach the fields.
      If me._items Is Nothing Then
        Me._items = New Generic.Dictionary(Of String, Object)()

        Me._items.Add("EntityID", Me._entityID)
        Me._items.Add("Type", Me._type)
        Me._items.Add("HeaderID", Me._headerID)
        Me._items.Add("SyncToken", Me._syncToken)
        Me._items.Add("Created", Me._created)
        Me._items.Add("Updated", Me._updated)
      End If
      Return Me._items
    End Get
  End Property

#End Region

#Region " Shared Empty Object "

  Public Shared ReadOnly Property Empty As LiveSync
    get
      ' Built on first access and then shared. Because the instance is mutable, changing its
      ' properties changes Empty for every caller.
      If _Empty Is Nothing Then
        Dim emptyInstance As New LiveSync()
        With emptyInstance
        .EntityID = Long.MinValue
        .Type = String.Empty
        .HeaderID = Int32.MinValue
        .SyncToken = New System.Guid
        .Created = RENVATEC.Utilities.MxConstants.DATETIME_NULL
        .Updated = New System.Nullable(Of DateTime)
        End With
        _empty = emptyInstance
      End If
      Return _Empty
    End Get
  End Property
  <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
  Private Shared _empty As Brinofen.BusinessObjects.LiveSync
#End Region

#Region " Shared Reflection Information "

  ''' <summary>
  ''' Builds a fresh collection on each call, in the same order as the Items keys. A renamed
  ''' property would make GetProperty return Nothing for that entry.
  ''' </summary>
  Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    Dim result As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection
    Dim objectType As System.Type = GetType(LiveSync)

    result.Add(objectType.GetProperty("EntityID"))

    result.Add(objectType.GetProperty("Type"))

    result.Add(objectType.GetProperty("HeaderID"))

    result.Add(objectType.GetProperty("SyncToken"))

    result.Add(objectType.GetProperty("Created"))

    result.Add(objectType.GetProperty("Updated"))
    Return result
  End Function

  Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    ' Readers use exactly the same property list; LiveSyncList.CreateReader depends on this.
    Return PropertyInformation()
  End Function

#End Region

End Class
