' Represents one leave approval record as an EntityBase with fifteen properties of its own: the
' entity, the requesting user, the date range, leave type, reason, status, authorisation details
' and a labour leave id. Instances are built from a data reader row, a dictionary, another
' instance or positional values, and only the copy constructor goes through the property setters.
' Each setter stores a value only when it differs, clears the cached Items dictionary and raises a
' change notification, so Items is rebuilt from the current fields on its next read. Empty hands
' out one shared instance filled with marker values, and PropertyInformation supplies the property
' order that list readers expose.
Imports System.Xml.Serialization
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

''' <summary>
''' Being Serializable, binary serialisation carries every private field, including the _items
''' cache, while XmlIgnore keeps Items out of XML output.
''' </summary>
<Serializable()> _
Public Class LeaveApproval
    Inherits EntityBase

#Region "Auto-generated properties"
    ''' <summary>
    ''' DebuggerBrowsable Never hides each backing field in the debugger so only its property shows;
    ''' the same attribute is repeated on every field below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _leaveApprovalID As Int64
    Public Overridable Property LeaveApprovalID() As Int64
        Get
            Return _leaveApprovalID
        End Get
        Set (ByVal value As Int64)
            ' Because boxing an Int64 never yields Nothing, both CObj null tests are always False
            ' and the middle Equals test alone decides: assigning 42 over 42 does nothing, while
            ' 42 over 7 stores the value, clears the cache and notifies.
            If (CObj(_leaveApprovalID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _leaveApprovalID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_leaveApprovalID) IsNot Nothing)) Then
                _leaveApprovalID = value
                ' Clearing the cache keeps Items in step with the fields; without it Items would
                ' keep returning the values captured at its last build.
                _items = Nothing
                ' The event is raised after the field is written, so a handler that reads the
                ' property sees the new value; assignments that change nothing raise no event.
                OnPropertyChanged("LeaveApprovalID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set (ByVal value As Int64)
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityName As String
    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set (ByVal value As String)
            ' String.Equals here is ordinal and case-sensitive, so "Smith" over "smith" counts as
            ' a change. The null tests come first, so Equals is never called on a Nothing field,
            ' and Nothing over Nothing is no change.
            If (_entityName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entityName.Equals(value)) OrElse (value Is Nothing AndAlso _entityName IsNot Nothing)) Then
                _entityName = value
                _items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userID As Int64
    Public Overridable Property UserID() As Int64
        Get
            Return _userID
        End Get
        Set (ByVal value As Int64)
            If (CObj(_userID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _userID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_userID) IsNot Nothing)) Then
                _userID = value
                _items = Nothing
                OnPropertyChanged("UserID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userName As String
    Public Overridable Property UserName() As String
        Get
            Return _userName
        End Get
        Set (ByVal value As String)
            If (_userName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _userName.Equals(value)) OrElse (value Is Nothing AndAlso _userName IsNot Nothing)) Then
                _userName = value
                _items = Nothing
                OnPropertyChanged("UserName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As Date
    Public Overridable Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set (ByVal value As Date)
            ' DateTime.Equals compares ticks only, so a value that differs from the stored one
            ' only in Kind (Local versus Utc with the same ticks) is treated as unchanged and
            ' raises no event.
            If (CObj(_startDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _startDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing)) Then
                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As Date
    Public Overridable Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set (ByVal value As Date)
            If (CObj(_endDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _endDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing)) Then
                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _leaveType As String
    Public Overridable Property LeaveType() As String
        Get
            Return _leaveType
        End Get
        Set (ByVal value As String)
            If (_leaveType Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _leaveType.Equals(value)) OrElse (value Is Nothing AndAlso _leaveType IsNot Nothing)) Then
                _leaveType = value
                _items = Nothing
                OnPropertyChanged("LeaveType")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reason As String
    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set (ByVal value As String)
            If (_reason Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _reason.Equals(value)) OrElse (value Is Nothing AndAlso _reason IsNot Nothing)) Then
                _reason = value
                _items = Nothing
                OnPropertyChanged("Reason")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As Byte
    ''' <summary>
    ''' Status is a Byte, so only 0 to 255 fit; Empty and both data constructors use 0 as its
    ''' default because Nothing converts to 0 for Byte.
    ''' </summary>
    Public Overridable Property Status() As Byte
        Get
            Return _status
        End Get
        Set (ByVal value As Byte)
            If (CObj(_status) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_status) IsNot Nothing)) Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _authorised As Boolean
    Public Overridable Property Authorised() As Boolean
        Get
            Return _authorised
        End Get
        Set (ByVal value As Boolean)
            ' For a Boolean, only a real flip from True to False or back counts as a change.
            If (CObj(_authorised) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _authorised.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_authorised) IsNot Nothing)) Then
                _authorised = value
                _items = Nothing
                OnPropertyChanged("Authorised")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _authorisedByUserID As Int64
    Public Overridable Property AuthorisedByUserID() As Int64
        Get
            Return _authorisedByUserID
        End Get
        Set (ByVal value As Int64)
            If (CObj(_authorisedByUserID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _authorisedByUserID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_authorisedByUserID) IsNot Nothing)) Then
                _authorisedByUserID = value
                _items = Nothing
                OnPropertyChanged("AuthorisedByUserID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _authorisedByUserName As String
    Public Overridable Property AuthorisedByUserName() As String
        Get
            Return _authorisedByUserName
        End Get
        Set (ByVal value As String)
            If (_authorisedByUserName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _authorisedByUserName.Equals(value)) OrElse (value Is Nothing AndAlso _authorisedByUserName IsNot Nothing)) Then
                _authorisedByUserName = value
                _items = Nothing
                OnPropertyChanged("AuthorisedByUserName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updateAuthorise As Boolean
    Public Overridable Property UpdateAuthorise() As Boolean
        Get
            Return _updateAuthorise
        End Get
        Set (ByVal value As Boolean)
            If (CObj(_updateAuthorise) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _updateAuthorise.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateAuthorise) IsNot Nothing)) Then
                _updateAuthorise = value
                _items = Nothing
                OnPropertyChanged("UpdateAuthorise")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _labourLeaveID As Int32
    Public Overridable Property LabourLeaveID() As Int32
        Get
            Return _labourLeaveID
        End Get
        Set (ByVal value As Int32)
            If (CObj(_labourLeaveID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _labourLeaveID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_labourLeaveID) IsNot Nothing)) Then
                _labourLeaveID = value
                _items = Nothing
                OnPropertyChanged("LabourLeaveID")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Leaves every field at its CLR default (0 for numbers, Nothing for strings, Date.MinValue for
    ''' dates, False for flags), so an id of 0 here is distinct from the MinValue markers that Empty
    ''' uses.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly rather than through the setters, so no change events fire; the
    ''' Items cache needs no reset because a new instance has none yet.
    ''' </summary>
    Public Sub New(leaveApprovalID As Int64, entityID As Int64, entityName As String, userID As Int64, userName As String, startDate As Date, endDate As Date, leaveType As String, reason As String, status As Byte, authorised As Boolean, authorisedByUserID As Int64, authorisedByUserName As String, updateAuthorise As Boolean, labourLeaveID As Int32)
        _leaveApprovalID = leaveApprovalID
        _entityID = entityID
        _entityName = entityName
        _userID = userID
        _userName = userName
        _startDate = startDate
        _endDate = endDate
        _leaveType = leaveType
        _reason = reason
        _status = status
        _authorised = authorised
        _authorisedByUserID = authorisedByUserID
        _authorisedByUserName = authorisedByUserName
        _updateAuthorise = updateAuthorise
        _labourLeaveID = labourLeaveID
    End Sub

    ''' <summary>
    ''' Closes the reader after one row, which suits a query that returns a single record;
    ''' LeaveApprovalList passes False instead so it can keep reading.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read, so the caller must already have
    ''' advanced the reader onto a row. The third argument of each DataHelper call is the default
    ''' handed over for that column: MinValue for ids, Nothing for strings, DATETIME_NULL for dates
    ''' and False for flags.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        _leaveApprovalID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "LeaveApprovalID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _entityName = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
        _userID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "UserID", Int64.MinValue)
        _userName = DataHelper.TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
        _startDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL)
        _leaveType = DataHelper.TryGetValueFromReader(Of String)(reader, "LeaveType", Nothing)
        _reason = DataHelper.TryGetValueFromReader(Of String)(reader, "Reason", Nothing)
        ' Nothing converted to Byte is 0, so the Status default here is 0, matching Empty.
        _status = DataHelper.TryGetValueFromReader(Of Byte)(reader, "Status", Nothing)
        _authorised = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Authorised", False)
        _authorisedByUserID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "AuthorisedByUserID", Int64.MinValue)
        _authorisedByUserName = DataHelper.TryGetValueFromReader(Of String)(reader, "AuthorisedByUserName", Nothing)
        _updateAuthorise = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UpdateAuthorise", False)
        _labourLeaveID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "LabourLeaveID", Int32.MinValue)
        ' Closing comes only after every column has been read, since a closed reader can no longer
        ' be read.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Same mapping as the reader constructor, but the default handed over for strings is
    ''' String.Empty rather than Nothing, so code that tests these strings for Nothing can see the
    ''' two paths differ.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        _leaveApprovalID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "LeaveApprovalID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
        _userID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "UserID", Int64.MinValue)
        _userName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        _startDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _leaveType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LeaveType", String.Empty)
        _reason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reason", String.Empty)
        _status = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "Status", Nothing)
        _authorised = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Authorised", False)
        _authorisedByUserID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "AuthorisedByUserID", Int64.MinValue)
        _authorisedByUserName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AuthorisedByUserName", String.Empty)
        _updateAuthorise = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateAuthorise", False)
        _labourLeaveID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "LabourLeaveID", Int32.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so a PropertyChanged event fires for each value that differs
    ''' from a fresh instance's default: a source UserID of 0 raises nothing for UserID, while 12
    ''' raises one event. Every field is a value type or an immutable String, so the copy shares
    ''' nothing mutable with source, which must not be Nothing.
    ''' </summary>
    Public Sub New(source As LeaveApproval)
        Me.LeaveApprovalID = source.LeaveApprovalID
        Me.EntityID = source.EntityID
        Me.EntityName = source.EntityName
        Me.UserID = source.UserID
        Me.UserName = source.UserName
        Me.StartDate = source.StartDate
        Me.EndDate = source.EndDate
        Me.LeaveType = source.LeaveType
        Me.Reason = source.Reason
        Me.Status = source.Status
        Me.Authorised = source.Authorised
        Me.AuthorisedByUserID = source.AuthorisedByUserID
        Me.AuthorisedByUserName = source.AuthorisedByUserName
        Me.UpdateAuthorise = source.UpdateAuthorise
        Me.LabourLeaveID = source.LabourLeaveID
    End Sub

    ''' <summary>
    ''' A lazily built snapshot of the fields keyed by property name; each setter sets it back to
    ''' Nothing when a value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt only when cleared: reading Items twice with no change returns the same
            ' dictionary, and after a change to UserID the next read builds a new one that holds
            ' the new value.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                ' Values are boxed copies taken at build time, so editing the dictionary never
                ' writes back to the fields.
                _items.Add("LeaveApprovalID", _leaveApprovalID)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityName", _entityName)
                _items.Add("UserID", _userID)
                _items.Add("UserName", _userName)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("LeaveType", _leaveType)
                _items.Add("Reason", _reason)
                _items.Add("Status", _status)
                _items.Add("Authorised", _authorised)
                _items.Add("AuthorisedByUserID", _authorisedByUserID)
                _items.Add("AuthorisedByUserName", _authorisedByUserName)
                _items.Add("UpdateAuthorise", _updateAuthorise)
                _items.Add("LabourLeaveID", _labourLeaveID)
            End If
            ' The same dictionary is handed to every caller until a setter clears it, so an entry
            ' edited by one caller stays visible to later readers of Items until then.
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LeaveApproval
    Public Shared ReadOnly Property Empty() As LeaveApproval
        Get
            ' The instance is built on first access and then returned on every call, so callers
            ' must treat it as read-only; a value changed through its setters would be seen by
            ' every later user of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New LeaveApproval
                With emptyInstance
                    ' These markers match the defaults the dictionary constructor passes,
                    ' String.Empty included, rather than the Nothing strings of the reader path.
                    .LeaveApprovalID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .EntityName = String.Empty
                    .UserID = Int64.MinValue
                    .UserName = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .LeaveType = String.Empty
                    .Reason = String.Empty
                    .Status = (0)
                    .Authorised = False
                    .AuthorisedByUserID = Int64.MinValue
                    .AuthorisedByUserName = String.Empty
                    .UpdateAuthorise = False
                    .LabourLeaveID = Int32.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh collection on every call, with one PropertyInfo per property in the same
    ''' order as the fields and the Items keys.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim tPropertyInfo As New PropertyInfoCollection()
        Dim type As Type = GetType(LeaveApproval)

    ' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property without
    ' updating its string here adds a Nothing entry.
    tPropertyInfo.Add(type.GetProperty("LeaveApprovalID"))
    tPropertyInfo.Add(type.GetProperty("EntityID"))
    tPropertyInfo.Add(type.GetProperty("EntityName"))
    tPropertyInfo.Add(type.GetProperty("UserID"))
    tPropertyInfo.Add(type.GetProperty("UserName"))
    tPropertyInfo.Add(type.GetProperty("StartDate"))
    tPropertyInfo.Add(type.GetProperty("EndDate"))
    tPropertyInfo.Add(type.GetProperty("LeaveType"))
    tPropertyInfo.Add(type.GetProperty("Reason"))
    tPropertyInfo.Add(type.GetProperty("Status"))
    tPropertyInfo.Add(type.GetProperty("Authorised"))
    tPropertyInfo.Add(type.GetProperty("AuthorisedByUserID"))
    tPropertyInfo.Add(type.GetProperty("AuthorisedByUserName"))
    tPropertyInfo.Add(type.GetProperty("UpdateAuthorise"))
    tPropertyInfo.Add(type.GetProperty("LabourLeaveID"))
        Return tPropertyInfo
    End Function

    ''' <summary>
    ''' Reader exposure uses exactly the same property list; LeaveApprovalList.CreateReader passes
    ''' this result to MxBusinessObjectDataReader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
