' Represents one audit record with two Long IDs and four strings (details, field name, old value,
' new value). It is serializable and can be built from explicit values, the current row of a data
' reader, or a dictionary. The same six names serve as reader column names, dictionary keys, Items
' keys and entries of the shared FieldInfo array, so renaming one means changing it in every
' place. Each setter clears the cached Items dictionary, which Items rebuilds on its next read.
' Long.MinValue marks missing IDs. Missing strings become Nothing when read from a reader, but
' String.Empty when read from a dictionary or taken from Empty.
Imports System.Xml

<Serializable()>
Public Class AuditItemAttendance
    Inherits MxBusinessObject

#Region "Private Members"
    Private _auditAttendanceID As Long
    Private _auditID As Long
    Private _auditDetails As String
    Private _auditField As String
    Private _oldValue As String
    Private _newValue As String
    Private Shared _empty As AuditItemAttendance
    ''' <summary>
    ''' Cached result of Items; Nothing forces a rebuild.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Shared metadata for the six fields, each given its name twice along with its .NET type. The
    ''' entries are in the same order as the fields and Items, and the array is built once when the
    ''' type is initialised.
    ''' </summary>
    Private Shared _fieldInfo As FieldInformation() = New FieldInformation() { _
        New FieldInformation("AuditAttendanceID", "AuditAttendanceID", GetType(Long)), _
        New FieldInformation("AuditID", "AuditID", GetType(Long)), _
        New FieldInformation("AuditDetails", "AuditDetails", GetType(String)), _
        New FieldInformation("AuditField", "AuditField", GetType(String)), _
        New FieldInformation("OldValue", "OldValue", GetType(String)), _
        New FieldInformation("NewValue", "NewValue", GetType(String)) _
    }
#End Region

#Region "Construction"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the arguments as given. Nothing is checked, so Nothing strings or MinValue IDs pass
    ''' straight through.
    ''' </summary>
    Public Sub New(ByVal auditAttendanceID As Long, _
        ByVal auditID As Long, _
        ByVal auditDetails As String, _
        ByVal auditField As String, _
        ByVal oldValue As String, _
        ByVal newValue As String)
        _auditAttendanceID = auditAttendanceID
        _auditID = auditID
        _auditDetails = auditDetails
        _auditField = auditField
        _oldValue = oldValue
        _newValue = newValue

    End Sub

    ''' <summary>
    ''' The caller must already have moved the reader onto a row. Leave closeAfterRead at True for a
    ''' single-row read, and pass False when reading many rows, as AuditItemAttendanceList does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
                   Optional ByVal closeAfterRead As Boolean = True)

        _auditAttendanceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AuditAttendanceID", Long.MinValue)
        _auditID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AuditID", Long.MinValue)
        _auditDetails = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "AuditDetails", Nothing)
        _auditField = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "AuditField", Nothing)
        _oldValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "OldValue", Nothing)
        _newValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "NewValue", Nothing)

        If (closeAfterRead) Then reader.Close()

    End Sub

    ''' <summary>
    ''' A dictionary from Items can be passed back here to recreate the object, since the keys
    ''' match.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _auditAttendanceID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AuditAttendanceID", Long.MinValue)
        _auditID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AuditID", Long.MinValue)
        _auditDetails = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AuditDetails", String.Empty)
        _auditField = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AuditField", String.Empty)
        _oldValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OldValue", String.Empty)
        _newValue = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NewValue", String.Empty)

    End Sub

#End Region

#Region "Public Properties"
    Public Property AuditAttendanceID As Long
        Get
            Return _auditAttendanceID
        End Get
        Set(ByVal value As Long)
            _auditAttendanceID = value
            _items = Nothing
        End Set
    End Property

    Public Property AuditID As Long
        Get
            Return _auditID
        End Get
        Set(ByVal value As Long)
            _auditID = value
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

    Public Property AuditField As String
        Get
            Return _auditField
        End Get
        Set(ByVal value As String)
            _auditField = value
            _items = Nothing
        End Set
    End Property

    Public Property OldValue As String
        Get
            Return _oldValue
        End Get
        Set(ByVal value As String)
            _oldValue = value
            _items = Nothing
        End Set
    End Property

    Public Property NewValue As String
        Get
            Return _newValue
        End Get
        Set(ByVal value As String)
            _newValue = value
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
            ' Filled on the first read after construction or a setter, in the same order as
            ' FieldInfo. Callers get the cached dictionary itself, not a copy.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("AuditAttendanceID", _auditAttendanceID)
                _items.Add("AuditID", _auditID)
                _items.Add("AuditDetails", _auditDetails)
                _items.Add("AuditField", _auditField)
                _items.Add("OldValue", _oldValue)
                _items.Add("NewValue", _newValue)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty As AuditItemAttendance
        Get
            ' Created lazily and then shared, with every string set to String.Empty and both IDs
            ' set to Long.MinValue.
            If _empty Is Nothing Then
                Dim emptyInstance As New AuditItemAttendance
                With emptyInstance
                    .AuditAttendanceID = Long.MinValue
                    .AuditID = Long.MinValue
                    .AuditDetails = String.Empty
                    .AuditField = String.Empty
                    .OldValue = String.Empty
                    .NewValue = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Returns the shared array itself, so every caller sees the same six entries.
    ''' </summary>
    Public Shared ReadOnly Property FieldInfo() As FieldInformation()
        Get
            Return _fieldInfo
        End Get
    End Property

End Class
