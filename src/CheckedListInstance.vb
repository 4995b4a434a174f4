' Holds one checked-list instance record as thirteen scalar fields plus an optional list of detail
' children. The fields can be loaded from explicit arguments, a DataRow, an IDataReader, a
' dictionary or another instance. Each of the thirteen scalar setters clears a lazily built
' name-to-value dictionary (Items), so the next read of Items rebuilds it from the current fields.
' AddDetails filters a shared pool of details down to those whose CheckedListInstanceID equals
' this one, so the ID must be set before it is called. The shared Empty instance and
' PropertyInformation describe the same thirteen properties, in the same order as Items.
Option Strict Off
Imports RENVATEC.Utilities


'''<summary>
'''<para>Business object that represents checked list instance </para>
'''</summary>
<Serializable()> _
Public Class CheckedListInstance
    Inherits MxBusinessObject

#Region " Detail Properties "
#Region " Declarations "
    ''' <summary>
    ''' Detail children of this instance. It stays Nothing until it is assigned or AddDetails runs,
    ''' and it is not part of Items or PropertyInformation.
    ''' </summary>
    Private _details As CheckedListInstanceDetailList

#End Region
#Region " Properties "
    ''' <summary>
    ''' Unlike the scalar setters, this setter leaves _items alone, because the details never appear
    ''' in that dictionary.
    ''' </summary>
    Public Property Details() As CheckedListInstanceDetailList
        Get
            Return _details
        End Get
        Set(ByVal value As CheckedListInstanceDetailList)
            _details = value
        End Set
    End Property
#End Region
#Region " Methods "
    ''' <summary>
    ''' Replaces any existing details with a fresh list instead of appending to them. Each candidate
    ''' is kept when BelongsToMe returns True for it. For example, with this ID at 5 and candidates
    ''' whose IDs are 5, 7 and 5, two details are kept. On a default-constructed object the ID is 0,
    ''' so only details with ID 0 would match. Passing Nothing as candidateDetails fails at the
    ''' FindAll call.
    ''' </summary>
    Public Sub [AddDetails](ByVal candidateDetails As CheckedListInstanceDetailList)
        Me.Details = New CheckedListInstanceDetailList
        Me.Details.AddRange(candidateDetails.FindAll(AddressOf BelongsToMe))
    End Sub
    ''' <summary>
    ''' Predicate for FindAll. It compares against the ID at the moment it runs, so a later change
    ''' of CheckedListInstanceID does not refilter details that are already attached.
    ''' </summary>
    Private Function BelongsToMe(ByVal val As CheckedListInstanceDetail) As Boolean
        Return (val.CheckedListInstanceID = Me.CheckedListInstanceID)
    End Function
#End Region
#End Region
#Region " Declarations "
    ''' <summary>
    ''' The backing fields are hidden from the debugger, so the debugger shows the matching
    ''' properties instead. Several field types use sentinels for "no value": MinValue for IDs and
    ''' MxConstants.DATETIME_NULL for CompletionDate.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _checkedListInstanceID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionItemInstanceID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _title As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isComplete As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _completionDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notes As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionDate As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _category As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportLinkName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As Byte

#End Region

#Region " Class Interface"
#Region " Properties "
    Public Overridable Property CheckedListInstanceID() As Int32
        Get
            Return _checkedListInstanceID
        End Get
        Set(ByVal value As Int32)
            _checkedListInstanceID = value
            ' Setting any scalar property drops the cached Items dictionary. Without this, Items
            ' would keep returning boxed values captured before the change.
            _items = Nothing
        End Set
    End Property
    Public Overridable Property ActionItemInstanceID() As Int32
        Get
            Return _actionItemInstanceID
        End Get
        Set(ByVal value As Int32)
            _actionItemInstanceID = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property IsComplete() As Boolean
        Get
            Return _isComplete
        End Get
        Set(ByVal value As Boolean)
            _isComplete = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property UserID() As Int64
        Get
            Return _userID
        End Get
        Set(ByVal value As Int64)
            _userID = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' CompletionDate is not nullable, so a missing date is stored as MxConstants.DATETIME_NULL by
    ''' the loaders and by Empty. ActionDate is nullable and uses a Nullable with no value instead.
    ''' </summary>
    Public Overridable Property CompletionDate() As DateTime
        Get
            Return _completionDate
        End Get
        Set(ByVal value As DateTime)
            _completionDate = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal value As String)
            _notes = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property ActionDate() As Nullable(Of DateTime)
        Get
            Return _actionDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _actionDate = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property Category() As String
        Get
            Return _category
        End Get
        Set(ByVal value As String)
            _category = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property ReportLinkName() As String
        Get
            Return _reportLinkName
        End Get
        Set(ByVal value As String)
            _reportLinkName = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Status is a Byte, so it holds 0 to 255. Each loader and Empty fall back to 0 when no value
    ''' is present.
    ''' </summary>
    Public Overridable Property Status() As Byte
        Get
            Return _status
        End Get
        Set(ByVal value As Byte)
            _status = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region " Constructor "
    '''<summary>
    '''Default Constructor
    '''</summary>
    Public Sub New()
    End Sub

    '''<summary>
    '''Overloaded Constructor
    '''</summary>
    Public Sub New(ByVal checkedListInstanceID As Int32, _
            ByVal actionItemInstanceID As Int32, _
            ByVal title As String, _
            ByVal description As String, _
            ByVal isComplete As Boolean, _
            ByVal userID As Int64, _
            ByVal completionDate As DateTime, _
            ByVal notes As String, _
            ByVal actionDate As Nullable(Of DateTime), _
            ByVal category As String, _
            ByVal reportLinkName As String, _
            ByVal entityID As Int64, _
            ByVal status As Byte)

        ' Assigns the fields directly and bypasses the setters. This is harmless because _items is
        ' still Nothing on a new object. It also means overrides of the Overridable setters do not
        ' run here.
        _checkedListInstanceID = checkedListInstanceID
        _actionItemInstanceID = actionItemInstanceID
        _title = title
        _description = description
        _isComplete = isComplete
        _userID = userID
        _completionDate = completionDate
        _notes = notes
        _actionDate = actionDate
        _category = category
        _reportLinkName = reportLinkName
        _entityID = entityID
        _status = status

    End Sub

    '''<summary>
    '''Constructor that uses DataRow for initialization
    '''</summary>
    Public Sub New(ByVal row As DataRow)
        ' The third argument to each TryGetValueFromRow call is the fallback value. IDs fall back
        ' to Int32.MinValue or Int64.MinValue, which are the same sentinels that Empty uses.
        _checkedListInstanceID = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "CheckedListInstanceID", Int32.MinValue)
        _actionItemInstanceID = MxDataUtility.TryGetValueFromRow(Of Int32)(row, "ActionItemInstanceID", Int32.MinValue)
        _title = MxDataUtility.TryGetValueFromRow(Of String)(row, "Title", Nothing)
        _description = MxDataUtility.TryGetValueFromRow(Of String)(row, "Description", Nothing)
        ' Nothing used as a Boolean fallback is False in Visual Basic, so a record without a
        ' completion flag reads as not complete.
        _isComplete = MxDataUtility.TryGetValueFromRow(Of Boolean)(row, "IsComplete", Nothing)
        _userID = MxDataUtility.TryGetValueFromRow(Of Int64)(row, "UserID", Int64.MinValue)
        _completionDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "CompletionDate", MxConstants.DATETIME_NULL)
        _notes = MxDataUtility.TryGetValueFromRow(Of String)(row, "Notes", Nothing)
        ' The fallback Nothing yields a Nullable(Of DateTime) with HasValue False, rather than a
        ' sentinel date.
        _actionDate = MxDataUtility.TryGetValueFromRow(Of Nullable(Of DateTime))(row, "ActionDate", Nothing)
        _category = MxDataUtility.TryGetValueFromRow(Of String)(row, "Category", Nothing)
        _reportLinkName = MxDataUtility.TryGetValueFromRow(Of String)(row, "ReportLinkName", Nothing)
        _entityID = MxDataUtility.TryGetValueFromRow(Of Int64)(row, "EntityID", Int64.MinValue)
        _status = MxDataUtility.TryGetValueFromRow(Of Byte)(row, "Status", 0)
    End Sub
    '''<summary>
    '''Contructor that reads from IDataReader
    '''</summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads the reader's current record, so the caller must position the reader on a row (for
        ' example with Read) before constructing. The fallbacks match the DataRow constructor,
        ' including Nothing for strings.
        _checkedListInstanceID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CheckedListInstanceID", Int32.MinValue)
        _actionItemInstanceID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ActionItemInstanceID", Int32.MinValue)
        _title = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _isComplete = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsComplete", Nothing)
        _userID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "UserID", Int64.MinValue)
        _completionDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "CompletionDate", MxConstants.DATETIME_NULL)
        _notes = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Notes", Nothing)
        _actionDate = MxDataUtility.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "ActionDate", Nothing)
        _category = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Category", Nothing)
        _reportLinkName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ReportLinkName", Nothing)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _status = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "Status", 0)

        ' closeAfterRead defaults to True, so one construction closes the reader. A caller looping
        ' over many records must pass False, or the next Read would be on a closed reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    '''<summary>
    '''Constructor that uses Hashtable for initialization
    '''</summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Strings fall back to String.Empty here, while the DataRow and IDataReader constructors
        ' fall back to Nothing. The same missing value therefore yields "" from a dictionary but
        ' Nothing from a row or reader. An empty dictionary produces the same field values as
        ' Empty.
        _checkedListInstanceID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CheckedListInstanceID", Int32.MinValue)
        _actionItemInstanceID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ActionItemInstanceID", Int32.MinValue)
        _title = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        ' A missing IsComplete key gives False, because Nothing converts to the Boolean default.
        _isComplete = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsComplete", Nothing)
        _userID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "UserID", Int64.MinValue)
        _completionDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "CompletionDate", MxConstants.DATETIME_NULL)
        _notes = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Notes", String.Empty)
        _actionDate = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "ActionDate", Nothing)
        _category = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
        _reportLinkName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ReportLinkName", String.Empty)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _status = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "Status", 0)
    End Sub

    '''<summary>
    '''Contructor that copies from a source business object
    '''</summary>
    Public Sub New(ByVal source As CheckedListInstance)
        ' Copies through the public Overridable setters, so a derived class's overrides run during
        ' the copy. Each setter clears _items, which is already Nothing at this point. source must
        ' not be Nothing. Details are not copied, so the new object's Details stays Nothing.
        Me.CheckedListInstanceID = source.CheckedListInstanceID
        Me.ActionItemInstanceID = source.ActionItemInstanceID
        Me.Title = source.Title
        Me.Description = source.Description
        Me.IsComplete = source.IsComplete
        Me.UserID = source.UserID
        Me.CompletionDate = source.CompletionDate
        Me.Notes = source.Notes
        Me.ActionDate = source.ActionDate
        Me.Category = source.Category
        Me.ReportLinkName = source.ReportLinkName
        Me.EntityID = source.EntityID
        Me.Status = source.Status
    End Sub

#End Region

#Region " Custom Code "
    ' This section can be used to add additional properties to the BusinessObject
    ' which do not correlate directly to fields in the database.


#End Region

#Region " Public Override Methods "
    ''' <summary>
    ''' Cache behind Items. It is Nothing until Items is first read, and every scalar setter sets it
    ''' back to Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this computed view out of XML serialization, so XML holds only the real
    ''' properties.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary on first access, using keys that equal the property names and
            ' the same order as PropertyInformation. Value-type fields are boxed as snapshots at
            ' build time, which is why each setter must clear the cache. The returned dictionary
            ' is the cached object itself, so edits made to it by a caller are seen by later
            ' readers until the next setter call.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("CheckedListInstanceID", _checkedListInstanceID)
                _items.Add("ActionItemInstanceID", _actionItemInstanceID)
                _items.Add("Title", _title)
                _items.Add("Description", _description)
                _items.Add("IsComplete", _isComplete)
                _items.Add("UserID", _userID)
                _items.Add("CompletionDate", _completionDate)
                _items.Add("Notes", _notes)
                _items.Add("ActionDate", _actionDate)
                _items.Add("Category", _category)
                _items.Add("ReportLinkName", _reportLinkName)
                _items.Add("EntityID", _entityID)
                _items.Add("Status", _status)
            End If
            Return _items
        End Get
    End Property

#End Region
#End Region

#Region " Shared "
#Region " Member Variables "
    ''' <summary>
    ''' Holds the single shared instance that Empty returns once it has been built.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CheckedListInstance
#End Region
#Region " Properties "
    Public Shared ReadOnly Property Empty() As CheckedListInstance
        Get
            ' The instance is built on first access and the same one is returned afterwards.
            ' Changing a property on Empty therefore changes it for every caller that uses Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New CheckedListInstance
                With emptyInstance
                    ' Uses the same sentinel values as the dictionary constructor: MinValue IDs,
                    ' String.Empty text, DATETIME_NULL for CompletionDate, no ActionDate and
                    ' Status 0. Going through the setters clears _items on each assignment, which
                    ' does no harm on a fresh object.
                    .CheckedListInstanceID = Int32.MinValue
                    .ActionItemInstanceID = Int32.MinValue
                    .Title = String.Empty
                    .Description = String.Empty
                    ' Nothing assigned to a Boolean property stores False.
                    .IsComplete = Nothing
                    .UserID = Int64.MinValue
                    .CompletionDate = MxConstants.DATETIME_NULL
                    .Notes = String.Empty
                    .ActionDate = Nothing
                    .Category = String.Empty
                    .ReportLinkName = String.Empty
                    .EntityID = Int64.MinValue
                    .Status = 0
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region
#Region " Methods "
    ''' <summary>
    ''' Builds a new collection on every call, in the same order as the keys of Items.
    ''' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property without
    ''' updating its string here would add Nothing to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim props As New PropertyInfoCollection
        Dim objectType As Type = GetType(CheckedListInstance)


        props.Add(objectType.GetProperty("CheckedListInstanceID"))
        props.Add(objectType.GetProperty("ActionItemInstanceID"))
        props.Add(objectType.GetProperty("Title"))
        props.Add(objectType.GetProperty("Description"))
        props.Add(objectType.GetProperty("IsComplete"))
        props.Add(objectType.GetProperty("UserID"))
        props.Add(objectType.GetProperty("CompletionDate"))
        props.Add(objectType.GetProperty("Notes"))
        props.Add(objectType.GetProperty("ActionDate"))
        props.Add(objectType.GetProperty("Category"))
        props.Add(objectType.GetProperty("ReportLinkName"))
        props.Add(objectType.GetProperty("EntityID"))
        props.Add(objectType.GetProperty("Status"))

        Return props

    End Function

    'Property information as returned by a procedure
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' A procedure's result is described by exactly the same thirteen properties, so this
        ' returns the reflection-based list unchanged.
        Return PropertyInformation()
    End Function

#End Region
#End Region

End Class
