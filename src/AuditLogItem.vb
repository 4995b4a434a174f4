' Represents one audit log entry of twelve values (log ID, timestamp, type, title, note, quantity,
' value, user name, full name, entity, link ID and details) as a serializable business object. It
' can be built from explicit values, the current row of a data reader, or a dictionary. It is read
' back through Items or, with AuditLogItemList.CreateReader, through PropertyInformation. All of
' these use the same twelve names, so a renamed property must be renamed in each. Each setter
' clears the cached Items dictionary, and Empty supplies one shared instance whose fields hold the
' missing-value markers.
Imports System.Xml
Imports System.Reflection

<Serializable()>
Public Class AuditLogItem
    Inherits MxBusinessObject

#Region "Private Members"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _auditLogID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _auditDateTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _auditType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _title As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _auditNote As String
    ''' <summary>
    ''' Quantity and value use Double.MinValue rather than zero as their missing-value marker, so a
    ''' real zero stays distinguishable from a missing one.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _auditQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _auditValue As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _userName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _fullName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _linkID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _auditDetails As String
    ''' <summary>
    ''' Shared across all instances and created on the first read of Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As AuditLogItem
    ''' <summary>
    ''' Cache for Items; every setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Construction"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies all twelve arguments unchanged; no value is checked or defaulted.
    ''' </summary>
    Public Sub New(ByVal auditLogID As Long, _
        ByVal auditDateTime As DateTime, _
        ByVal auditType As String, _
        ByVal title As String, _
        ByVal auditNote As String, _
        ByVal auditQuantity As Double, _
        ByVal auditValue As Double, _
        ByVal userName As String, _
        ByVal fullName As String, _
        ByVal entity As String, _
        ByVal linkID As Long, _
        ByVal auditDetails As String)
        _auditLogID = auditLogID
        _auditDateTime = auditDateTime
        _auditType = auditType
        _title = title
        _auditNote = auditNote
        _auditQuantity = auditQuantity
        _auditValue = auditValue
        _userName = userName
        _fullName = fullName
        _entity = entity
        _linkID = linkID
        _auditDetails = auditDetails

    End Sub

    ''' <summary>
    ''' Reads twelve columns from the reader's current row, so the caller must already have called
    ''' Read. Missing strings become Nothing, numbers become their MinValue, and the timestamp
    ''' becomes DATETIME_NULL. closeAfterRead defaults to True for single-row use; AuditLogItemList
    ''' passes False so its loop can continue.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
                   Optional ByVal closeAfterRead As Boolean = True)

        _auditLogID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AuditLogID", Long.MinValue)
        _auditDateTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "AuditDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _auditType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "AuditType", Nothing)
        _title = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _auditNote = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "AuditNote", Nothing)
        _auditQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AuditQuantity", Double.MinValue)
        _auditValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AuditValue", Double.MinValue)
        _userName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
        _fullName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "FullName", Nothing)
        _entity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _linkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "LinkID", Long.MinValue)
        _auditDetails = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "AuditDetails", Nothing)

        If (closeAfterRead) Then reader.Close()

    End Sub

    ''' <summary>
    ''' Uses the same keys as Items, so Items output can be fed back here. Unlike the reader
    ''' constructor, missing strings become String.Empty, so two items loaded these two ways can
    ''' differ by Nothing versus "" for the same absent text.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _auditLogID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AuditLogID", Long.MinValue)
        _auditDateTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "AuditDateTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _auditType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AuditType", String.Empty)
        _title = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        _auditNote = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AuditNote", String.Empty)
        _auditQuantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AuditQuantity", Double.MinValue)
        _auditValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AuditValue", Double.MinValue)
        _userName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        _fullName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FullName", String.Empty)
        _entity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _linkID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "LinkID", Long.MinValue)
        _auditDetails = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AuditDetails", String.Empty)

    End Sub

#End Region

#Region "Public Properties"
    Public Property AuditLogID As Long
        Get
            Return _auditLogID
        End Get
        Set(ByVal value As Long)
            _auditLogID = value
            _items = Nothing
        End Set
    End Property

    Public Property AuditDateTime As DateTime
        Get
            Return _auditDateTime
        End Get
        Set(ByVal value As DateTime)
            _auditDateTime = value
            _items = Nothing
        End Set
    End Property

    Public Property AuditType As String
        Get
            Return _auditType
        End Get
        Set(ByVal value As String)
            _auditType = value
            _items = Nothing
        End Set
    End Property

    Public Property Title As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
            ' Every setter follows this pattern. For example, if Items is read while Title is "A"
            ' and Title is then set to "B", the cache is cleared and the next Items read builds a
            ' new dictionary holding "B", while the dictionary returned earlier still holds "A".
            _items = Nothing
        End Set
    End Property

    Public Property AuditNote As String
        Get
            Return _auditNote
        End Get
        Set(ByVal value As String)
            _auditNote = value
            _items = Nothing
        End Set
    End Property

    Public Property AuditQuantity As Double
        Get
            Return _auditQuantity
        End Get
        Set(ByVal value As Double)
            _auditQuantity = value
            _items = Nothing
        End Set
    End Property

    Public Property AuditValue As Double
        Get
            Return _auditValue
        End Get
        Set(ByVal value As Double)
            _auditValue = value
            _items = Nothing
        End Set
    End Property

    Public Property UserName As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            _userName = value
            _items = Nothing
        End Set
    End Property

    Public Property FullName As String
        Get
            Return _fullName
        End Get
        Set(ByVal value As String)
            _fullName = value
            _items = Nothing
        End Set
    End Property

    Public Property Entity As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            _entity = value
            _items = Nothing
        End Set
    End Property

    Public Property LinkID As Long
        Get
            Return _linkID
        End Get
        Set(ByVal value As Long)
            _linkID = value
            _items = Nothing
        End Set
    End Property

    Public Property AuditDetails As String
        Get
            Return _auditDetails
        End Get
        Set(ByVal value As String)
            _auditDetails = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Never call this property unless you really need a copy of all the values in one 
    ''' object.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or a setter, with keys added in the same
            ' order as PropertyInformation. Later reads return the same dictionary object until a
            ' setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("AuditLogID", _auditLogID)
                _items.Add("AuditDateTime", _auditDateTime)
                _items.Add("AuditType", _auditType)
                _items.Add("Title", _title)
                _items.Add("AuditNote", _auditNote)
                _items.Add("AuditQuantity", _auditQuantity)
                _items.Add("AuditValue", _auditValue)
                _items.Add("UserName", _userName)
                _items.Add("FullName", _fullName)
                _items.Add("Entity", _entity)
                _items.Add("LinkID", _linkID)
                _items.Add("AuditDetails", _auditDetails)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty As AuditLogItem
        Get
            ' Created on first access and shared. DATETIME_NULL and the MinValue markers match the
            ' fallbacks of the reader and dictionary constructors, while all strings are
            ' String.Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New AuditLogItem
                With emptyInstance
                    .AuditLogID = Long.MinValue
                    .AuditDateTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .AuditType = String.Empty
                    .Title = String.Empty
                    .AuditNote = String.Empty
                    .AuditQuantity = Double.MinValue
                    .AuditValue = Double.MinValue
                    .UserName = String.Empty
                    .FullName = String.Empty
                    .Entity = String.Empty
                    .LinkID = Long.MinValue
                    .AuditDetails = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Other Property Information"
    ''' <summary>
    ''' Looks up the twelve properties by name on each call, in the same order as Items. GetProperty
    ''' returns Nothing for a name with no matching public property, so these strings must be kept
    ''' in step with the property names.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(AuditLogItem)
        pic.Add(t.GetProperty("AuditLogID"))
        pic.Add(t.GetProperty("AuditDateTime"))
        pic.Add(t.GetProperty("AuditType"))
        pic.Add(t.GetProperty("Title"))
        pic.Add(t.GetProperty("AuditNote"))
        pic.Add(t.GetProperty("AuditQuantity"))
        pic.Add(t.GetProperty("AuditValue"))
        pic.Add(t.GetProperty("UserName"))
        pic.Add(t.GetProperty("FullName"))
        pic.Add(t.GetProperty("Entity"))
        pic.Add(t.GetProperty("LinkID"))
        pic.Add(t.GetProperty("AuditDetails"))

        Return pic
    End Function

#End Region
End Class
