' Holds one live-sync record as a business object with seven fields, filled from constructor
' arguments, from an IDataReader or from an IDictionary, and each exposed through a property.
' Items builds a name-to-value dictionary from the fields on demand and caches it. Every property
' setter drops that cache, so the next read of Items rebuilds it from the current values. Empty
' hands out one shared instance holding marker values. PropertyInformation lists the same seven
' properties by reflection for code that needs their metadata.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace BaseSystem.Polling
Partial Public Class LiveData
    Inherits MxBusinessObject

    #Region " Fields "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _liveSyncID As Integer

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _type As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _headerID As Integer

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _syncToken As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _created As Date

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _commandResponse As SessionCommandResponse
    ''' <summary>
    ''' Filled by Empty on first access and reused after that; Nothing until then.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LiveData
    ''' <summary>
    ''' Cache behind Items, where Nothing means it must be rebuilt; the constructors write the
    ''' fields directly and never touch it, and every setter resets it.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    #End Region

    #Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies the arguments straight into the fields without going through the setters, so _items
    ''' stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal liveSyncID As Integer, ByVal entityID As Long, ByVal type As String, ByVal headerID As Integer, ByVal syncToken As String, ByVal created As Date, ByVal commandResponse As SessionCommandResponse)

        Me._liveSyncID = liveSyncID
        Me._entityID = entityID
        Me._type = type
        Me._headerID = headerID
        Me._syncToken = syncToken
        Me._created = created
        Me._commandResponse = commandResponse
    End Sub

    ''' <summary>
    ''' Takes each of the seven named columns through TryGetValueFromReader, with Integer.MinValue,
    ''' Long.MinValue, Nothing or DATETIME_NULL supplied as the default. It never calls Read, so the
    ''' caller must already have the reader on the wanted row. Missing strings come back as Nothing
    ''' here.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        Me._liveSyncID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "LiveSyncID", Integer.MinValue)
        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        Me._type = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
        Me._headerID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "HeaderID", Integer.MinValue)
        Me._syncToken = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SyncToken", Nothing)
        Me._created = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Date)(reader, "Created", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._commandResponse = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of SessionCommandResponse)(reader, "CommandResponse", Nothing)

        ' With closeAfterRead left at its default of True the reader is closed after this one
        ' record, so a caller that loops over rows has to pass False.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads the same fields from a dictionary, but Type and SyncToken default to String.Empty
    ''' instead of the Nothing used by the reader constructor, so code fed from both sources should
    ''' treat Nothing and empty strings alike.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        Me._liveSyncID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "LiveSyncID", Integer.MinValue)
        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._type = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
        Me._headerID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "HeaderID", Integer.MinValue)
        Me._syncToken = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SyncToken", String.Empty)
        Me._created = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "Created", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._commandResponse = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of SessionCommandResponse)(dictionary, "CommandResponse", Nothing)
    End Sub

    #End Region

    #Region " Properties "

    Public Overridable Property LiveSyncID() As Integer
        Get
            Return Me._liveSyncID
        End Get
        Set(ByVal value As Integer)

            ' Each setter stores the value and clears the Items cache; there is no equality check
            ' or change notification, so even assigning the current value throws the cache away.
            Me._liveSyncID = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return Me._entityID
        End Get
        Set(ByVal value As Long)

            Me._entityID = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property Type() As String
        Get
            Return Me._type
        End Get
        Set(ByVal value As String)

            Me._type = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property HeaderID() As Integer
        Get
            Return Me._headerID
        End Get
        Set(ByVal value As Integer)

            Me._headerID = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property SyncToken() As String
        Get
            Return Me._syncToken
        End Get
        Set(ByVal value As String)

            Me._syncToken = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property Created() As Date
        Get
            Return Me._created
        End Get
        Set(ByVal value As Date)

            Me._created = value
            Me._items = Nothing
        End Set
    End Property

    Public Overridable Property CommandResponse() As SessionCommandResponse
        Get
            Return Me._commandResponse
        End Get
        Set(ByVal value As SessionCommandResponse)

            Me._commandResponse = value
            Me._items = Nothing
        End Set
    End Property

#End Region

    #Region " Object Member Overrides "

    ''' <summary>
    ''' Built on the first read after construction or after any setter call, using the same keys and
    ''' order as PropertyInformation. Values are copied in when the dictionary is built, so editing
    ''' it does not change the fields. XmlIgnore keeps XmlSerializer from trying to handle it.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)

                Me._items.Add("LiveSyncID", Me._liveSyncID)
                Me._items.Add("EntityID", Me._entityID)
                Me._items.Add("Type", Me._type)
                Me._items.Add("HeaderID", Me._headerID)
                Me._items.Add("SyncToken", Me._syncToken)
                Me._items.Add("Created", Me._created)
                Me._items.Add("CommandResponse", Me._commandResponse)
            End If

            Return Me._items
        End Get
    End Property

    #End Region

    #Region " Shared Members "

    ''' <summary>
    ''' Created on first access and then handed to every caller, so a change made to the returned
    ''' object is seen by all later users of Empty. The values go through the setters and leave
    ''' _items Nothing. They match the dictionary constructor's defaults: MinValue IDs, empty
    ''' strings and DATETIME_NULL.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As LiveData

        Get
            If LiveData._empty Is Nothing Then
                Dim emptyInstance As New LiveData()

                With emptyInstance
                    .LiveSyncID = Integer.MinValue
                    .EntityID = Long.MinValue
                    .Type = String.Empty
                    .HeaderID = Integer.MinValue
                    .SyncToken = String.Empty
                    .Created = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .CommandResponse = Nothing
                End With
                _empty = emptyInstance
            End If

            Return LiveData._empty
        End Get
    End Property

    ''' <summary>
    ''' Reflection entries for the seven properties, in the same order as Items. The names are plain
    ''' strings, so renaming a property without updating its string here makes GetProperty return
    ''' Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim retValue As New PropertyInfoCollection()

        Dim objtype As Type = GetType(LiveData)
        retValue.Add(objtype.GetProperty("LiveSyncID"))
        retValue.Add(objtype.GetProperty("EntityID"))
        retValue.Add(objtype.GetProperty("Type"))
        retValue.Add(objtype.GetProperty("HeaderID"))
        retValue.Add(objtype.GetProperty("SyncToken"))
        retValue.Add(objtype.GetProperty("Created"))
        retValue.Add(objtype.GetProperty("CommandResponse"))

        Return retValue
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, built again on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return LiveData.PropertyInformation
    End Function

    #End Region

End Class
End Namespace
