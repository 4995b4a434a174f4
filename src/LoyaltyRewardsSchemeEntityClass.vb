' Represents one link between a rewards scheme ID and an entity ID as a list-tracked business
' object. The IListObject members carry a per-instance Guid, an edit state and insert, update and
' delete delegates, which this class only stores. Changing either ID resets a cached Items
' dictionary. The reader and dictionary constructors fall back to Long.MinValue. Empty,
' PropertyInformation and Key expose the same ID pair in other forms.
Imports System
Imports System.Reflection
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class LoyaltyRewardsSchemeEntityClass
    Inherits MxBusinessObject
    Implements IListObject

    ''' <summary>
    ''' A new Guid is made for every instance, copies included, so InternalKey identifies the object
    ''' and not its ID values.
    ''' </summary>
    Private _key As System.Guid = Guid.NewGuid()
    ''' <summary>
    ''' Starts as Unchanged, and nothing in this class changes it, so callers must update it when
    ''' they edit the object.
    ''' </summary>
    Private _state As ListObjectState = ListObjectState.Unchanged
    ''' <summary>
    ''' The three delegates are held for callers to invoke; this class never calls them.
    ''' </summary>
    Private _insertMethod As ItemInsertMethod = Nothing
    Private _updateMethod As ItemUpdateMethod = Nothing
    Private _deleteMethod As ItemDeleteMethod = Nothing
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
    Public ReadOnly Property InternalKey() As Guid Implements IListObject.InternalKey
        Get
            Return _key
        End Get
    End Property
    Public Property State() As ListObjectState Implements IListObject.State
        Get
            Return _state
        End Get
        Set(ByVal value As ListObjectState)
            _state = value
        End Set
    End Property
    Public Property InsertMethod() As ItemInsertMethod Implements IListObject.InsertMethod
        Get
            Return _insertMethod
        End Get
        Set(value As ItemInsertMethod)
            _insertMethod = value
        End Set
    End Property
    Public Property UpdateMethod() As ItemUpdateMethod Implements IListObject.UpdateMethod
        Get
            Return _updateMethod
        End Get
        Set(value As ItemUpdateMethod)
            _updateMethod = value
        End Set
    End Property
    Public Property DeleteMethod() As ItemDeleteMethod Implements IListObject.DeleteMethod
        Get
            Return _deleteMethod
        End Get
        Set(value As ItemDeleteMethod)
            _deleteMethod = value
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rewardsSchemeID As Long
    ''' <summary>
    ''' Overridable; an override should still go through this setter so that _items is cleared and
    ''' Items does not go stale.
    ''' </summary>
    Public Overridable Property RewardsSchemeID() As Long
        Set(ByVal value As Long)
            _rewardsSchemeID = value
            _items = Nothing
        End Set
        Get
            Return _rewardsSchemeID
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    Public Overridable Property EntityID() As Long
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
        Get
            Return _entityID
        End Get
    End Property

#Region " Constructor "

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Sets the fields directly; _items is still Nothing on a new object.
    ''' </summary>
    Public Sub New(ByVal rewardsSchemeID As Long, ByVal entityID As Long)
        _rewardsSchemeID = rewardsSchemeID
        _entityID = entityID
    End Sub
    ''' <summary>
    ''' Reads the current row without advancing the reader, with Long.MinValue marking an ID that
    ''' could not be read; pass closeAfterRead False when more rows will follow.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _rewardsSchemeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "RewardsSchemeID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)

        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub
    Public Sub New(ByVal dictionary As IDictionary)
        _rewardsSchemeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsSchemeID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
    End Sub
    ''' <summary>
    ''' Copies only the two IDs, through the setters; InternalKey, State and the delegates are not
    ''' copied, so the copy gets a fresh Guid and Unchanged state.
    ''' </summary>
    Public Sub New(ByVal source As LoyaltyRewardsSchemeEntityClass)
        RewardsSchemeID = source.RewardsSchemeID
        EntityID = source.EntityID
    End Sub

#End Region

#Region " Framework "

    ''' <summary>
    ''' Built once and reused until an ID setter clears it.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)()
                _items.Add("RewardsSchemeID", _rewardsSchemeID)
                _items.Add("EntityID", _entityID)
            End If
            Return _items
        End Get
    End Property

#End Region

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltyRewardsSchemeEntityClass
    ''' <summary>
    ''' Lazily created shared instance with both IDs at Long.MinValue. It is fully set up before
    ''' being stored in _empty. Every caller shares this one object, so a change made by one caller
    ''' is seen by all.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As LoyaltyRewardsSchemeEntityClass
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New LoyaltyRewardsSchemeEntityClass()
                With emptyInstance
                    .RewardsSchemeID = Long.MinValue
                    .EntityID = Long.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Shadows hides any same-named base member instead of overriding it, so which version runs
    ''' depends on the type the call is made through; returns the PropertyInfo for the two ID
    ''' properties in that order.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim selfType As Type = GetType(LoyaltyRewardsSchemeEntityClass)

        properties.Add(selfType.GetProperty("RewardsSchemeID"))
        properties.Add(selfType.GetProperty("EntityID"))

        Return properties
    End Function
    ''' <summary>
    ''' Reader columns map to the same two properties, so this returns PropertyInformation's result.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection

        Return LoyaltyRewardsSchemeEntityClass.PropertyInformation()
    End Function
    ''' <summary>
    ''' Value-based key with '|' before each ID, so scheme 5 and entity 12 give "|5|12"; unlike
    ''' InternalKey, objects with equal IDs produce equal keys.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Dim info As New System.Text.StringBuilder()

            info.AppendFormat("|{0}", RewardsSchemeID)
            info.AppendFormat("|{0}", EntityID)

            Return info.ToString()
        End Get
    End Property
End Class
