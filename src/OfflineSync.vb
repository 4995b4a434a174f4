' Represents one offline synchronisation record as a business object whose nine fields can be
' filled from arguments, from the current row of an IDataReader, from a dictionary or from another
' instance. Every property setter clears the cached Items dictionary, so Items is rebuilt from the
' fields on its next read. Values absent from the reader or dictionary take fallbacks such as
' Integer.MinValue and MxConstants.DATETIME_NULL, the same sentinels the shared Empty instance
' uses for its ids and dates.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class OfflineSync : Inherits MxBusinessObject
#Region "Members"
    Private _offlineSyncId As Integer
    Private _syncType As String
    Private _headerId As Int64
    Private _entityId As Int64
    Private _synced As Byte
    Private _syncToken As Guid
    Private _created As Date
    Private _updated As Date
    Private _synchronisationType As OfflineSyncType
    ''' <summary>
    ''' Shared by all instances and created on the first read of Empty.
    ''' </summary>
    Private Shared _empty As OfflineSync
    ''' <summary>
    ''' Holds the name/value view returned by Items. Nothing means the view must be rebuilt, and
    ''' each setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New( _
        ByVal offlineSyncId As Integer, _
        ByVal syncType As String, _
        ByVal headerId As Int64, _
        ByVal entityId As Int64, _
        ByVal synced As Byte, _
        ByVal syncToken As Guid, _
        ByVal created As Date, _
        ByVal updated As Date, _
        ByVal synchronisationType As OfflineSyncType)

        _offlineSyncId = offlineSyncId
        _syncType = syncType
        _headerId = headerId
        _entityId = entityId
        _synced = synced
        _syncToken = syncToken
        _created = created
        _updated = updated
        _synchronisationType = synchronisationType
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is on and never calls Read, so the caller must advance the
    ''' reader first. The third argument of each call is the fallback handed to MxDataUtility.
    ''' SyncType's fallback is Nothing here but String.Empty in the dictionary constructor and in
    ''' Empty, so comparisons against Empty.SyncType can differ. With closeAfterRead left at True
    ''' the reader is closed after this one row, which is why OfflineSyncList passes False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _offlineSyncId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "OfflineSyncId", Integer.MinValue)
        _syncType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SyncType", Nothing)
        _headerId = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "HeaderId", Int64.MinValue)
        _entityId = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityId", Int64.MinValue)
        _synced = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "Synced", CByte(0))
        ' Guid is a structure, so Nothing here means the type's default value rather than a null
        ' reference.
        _syncToken = MxDataUtility.TryGetValueFromReader(Of Guid)(reader, "SyncToken", Nothing)
        _created = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "Created", MxConstants.DATETIME_NULL)
        _updated = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "Updated", MxConstants.DATETIME_NULL)
        _synchronisationType = MxDataUtility.TryGetValueFromReader(Of OfflineSyncType)(reader, "SynchronisationType", OfflineSyncType.SafeCount)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Looks up the same key names that Items produces and that the reader constructor uses as
    ''' column names.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _offlineSyncId = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "OfflineSyncId", Integer.MinValue)
        _syncType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SyncType", String.Empty)
        _headerId = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "HeaderId", Int64.MinValue)
        _entityId = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityId", Int64.MinValue)
        _synced = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "Synced", CByte(0))
        _syncToken = MxDataUtility.TryGetValueFromDictionary(Of Guid)(dictionary, "SyncToken", Nothing)
        _created = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "Created", MxConstants.DATETIME_NULL)
        _updated = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "Updated", MxConstants.DATETIME_NULL)
        _synchronisationType = MxDataUtility.TryGetValueFromDictionary(Of OfflineSyncType)(dictionary, "SynchronisationType", OfflineSyncType.SafeCount)
    End Sub

    ''' <summary>
    ''' Copies through the property setters rather than the fields. Each setter also clears _items,
    ''' which is still Nothing on a new instance.
    ''' </summary>
    Public Sub New(ByVal source As OfflineSync)
        OfflineSyncId = source.OfflineSyncId
        SyncType = source.SyncType
        HeaderId = source.HeaderId
        EntityId = source.EntityId
        Synced = source.Synced
        SyncToken = source.SyncToken
        Created = source.Created
        Updated = source.Updated
        SynchronisationType = source.SynchronisationType
    End Sub
#End Region

#Region "Properties"
    Public Property OfflineSyncId() As Integer
        Get
            Return _offlineSyncId
        End Get
        Set(ByVal value As Integer)
            _offlineSyncId = value
            ' Clearing the cache here keeps Items consistent with the fields, and the other
            ' setters below do the same.
            _items = Nothing
        End Set
    End Property

    Public Property SyncType() As String
        Get
            Return _syncType
        End Get
        Set(ByVal value As String)
            _syncType = value
            _items = Nothing
        End Set
    End Property

    Public Property HeaderId() As Int64
        Get
            Return _headerId
        End Get
        Set(ByVal value As Int64)
            _headerId = value
            _items = Nothing
        End Set
    End Property

    Public Property EntityId() As Int64
        Get
            Return _entityId
        End Get
        Set(ByVal value As Int64)
            _entityId = value
            _items = Nothing
        End Set
    End Property

    Public Property Synced() As Byte
        Get
            Return _synced
        End Get
        Set(ByVal value As Byte)
            _synced = value
            _items = Nothing
        End Set
    End Property

    Public Property SyncToken() As Guid
        Get
            Return _syncToken
        End Get
        Set(ByVal value As Guid)
            _syncToken = value
            _items = Nothing
        End Set
    End Property

    Public Property Created() As Date
        Get
            Return _created
        End Get
        Set(ByVal value As Date)
            _created = value
            _items = Nothing
        End Set
    End Property

    Public Property Updated() As Date
        Get
            Return _updated
        End Get
        Set(ByVal value As Date)
            _updated = value
            _items = Nothing
        End Set
    End Property

    Public Property SynchronisationType() As OfflineSyncType
        Get
            Return _synchronisationType
        End Get
        Set(ByVal value As OfflineSyncType)
            _synchronisationType = value
            _items = Nothing
        End Set
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the dictionary lazily on first read and returns that same instance until a
            ' setter clears it. The values are boxed from the fields at build time, so a caller
            ' holding an older dictionary keeps the values it had when it was built.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("OfflineSyncId", _offlineSyncId)
                _items.Add("SyncType", _syncType)
                _items.Add("HeaderId", _headerId)
                _items.Add("EntityId", _entityId)
                _items.Add("Synced", _synced)
                _items.Add("SyncToken", _syncToken)
                _items.Add("Created", _created)
                _items.Add("Updated", _updated)
                _items.Add("SynchronisationType", _synchronisationType)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty"
    ''' <summary>
    ''' Returns one shared instance built on first access. Because it is shared, setting any
    ''' property on it changes what every later caller of Empty sees.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As OfflineSync
        Get
            ' The new object is stored in _empty before its properties are set, so _empty is
            ' already non-Nothing while the With block runs.
            If _empty Is Nothing Then
                _empty = New OfflineSync()
                With _empty
                    .OfflineSyncId = Integer.MinValue
                    .SyncType = String.Empty
                    .HeaderId = Int64.MinValue
                    .EntityId = Int64.MinValue
                    .Synced = 0
                    .SyncToken = Nothing
                    .Created = MxConstants.DATETIME_NULL
                    .Updated = MxConstants.DATETIME_NULL
                    .SynchronisationType = OfflineSyncType.SafeCount
                End With
            End If
            Return _empty
        End Get
    End Property
#End Region

End Class
