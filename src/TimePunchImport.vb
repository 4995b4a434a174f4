' Carries one time-punch record through an import and decides whether it may be accepted. The
' record is filled by one of several constructors (explicit values, a DataRow, an IDataReader, an
' IDictionary, or a copy of another record), or by property setters that raise change
' notifications and drop the cached Items dictionary. Reading IsValid runs the built-in checks
' once, the first time it is read. Those checks collect messages in ValidationErrors and, only if
' every built-in check passed, hand the record to an optional ExternalValidator. The shared Empty
' instance and PropertyInformation give callers a blank record and the ordered list of the
' eighteen data properties.
Imports System.Text
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

''' <summary>
''' Serializable and XML-serializable import row; XmlIgnore keeps the computed Items and
''' Translations members out of XML output, while the data properties with public getters and
''' setters are serialized.
''' </summary>
<Serializable()> _
Public Class TimePunchImport

    Inherits EntityBase
    Implements IImportable

    ''' <summary>
    ''' Result of the most recent Validate run; meaningful only once _hasBeenValidated is True,
    ''' because IsValid reads it only after Validate has run at least once.
    ''' </summary>
    Private _isValid As Boolean

    ''' <summary>
    ''' Messages accumulate here across Validate runs and are never cleared by this class, so a
    ''' caller that validates twice would see each message twice.
    ''' </summary>
    Private _validationErrors As New MxEventList

    ''' <summary>
    ''' Optional extra check consulted at the end of Validate; Nothing means only the built-in rules
    ''' apply.
    ''' </summary>
    Private _validator As IValidator

    ''' <summary>
    ''' Makes validation lazy and one-shot: after the first run, IsValid returns the cached _isValid
    ''' even if properties change afterwards.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

    ''' <summary>
    ''' Set this before IsValid is first read; a validator assigned after validation has run is
    ''' never consulted for this record.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Triggers Validate on first access only. For example, reading IsValid, then fixing
    ''' StoreNumber, then reading IsValid again still returns the first result.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Same list instance every time, filled by Validate; empty until IsValid has been read at
    ''' least once.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Starts optimistic and runs every check without stopping early, so one record can report
    ''' several errors at once. Each error message is prefixed with RecordNumber, e.g. record 7 with
    ''' no store number yields "Import Record #7: Missing Store Number".
    ''' </summary>
    Private Sub Validate()
        ' Reset to True so each run decides afresh; every failing rule below only ever sets it to
        ' False.
        _isValid = True

        'Validate StoreNumber
        If String.IsNullOrEmpty(Me.StoreNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Store Number", RecordNumber)))
        ElseIf Me.EntityId = Long.MinValue OrElse Me.EntityId = 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: EntityId '{1}' does not exist in Database", RecordNumber, Me.StoreNumber)))
        End If

        'Validate Employee name and number
        If String.IsNullOrEmpty(Me.EmployeeName) AndAlso String.IsNullOrEmpty(Me.EmployeeNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Employee Name or EmployeeNumber", RecordNumber)))
        ElseIf Me.EmployeeId = Long.MinValue OrElse Me.EmployeeId = 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: EmployeeId '{1}' does not exist in Database", RecordNumber, Me.StoreNumber)))
        End If

        ''Validate Punch Type
        If String.IsNullOrEmpty(Me.PunchType) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing PunchType", RecordNumber)))
        ElseIf Me.PunchType.ToUpper <> "SS" AndAlso _
               Me.PunchType.ToUpper <> "SE" AndAlso _
               Me.PunchType.ToUpper <> "BS" AndAlso _
               Me.PunchType.ToUpper <> "BE" AndAlso _
               Me.PunchType.ToUpper <> "MS" AndAlso _
               Me.PunchType.ToUpper <> "ME" Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: PunchType is not valid", RecordNumber)))
        End If

        'Validate LabourDay
        If Me.LaborDay = MxConstants.DATETIME_NULL Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing LabourDay", RecordNumber)))
        End If

        'Validate Time
        If Me.Time = MxConstants.DATETIME_NULL Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Time", RecordNumber)))
        End If

        'Validate LaborJobTypeId
        If Me.JobCode > 0 OrElse Not String.IsNullOrEmpty(Me.JobName) OrElse Not String.IsNullOrEmpty(Me.PosJobCode) Then
            If Me.LaborJobTypeId = Long.MinValue OrElse Me.LaborJobTypeId = 0 Then
                _isValid = False
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: LaborJobTypeId doesn't exists", RecordNumber)))
            End If
        End If

        'Validate RoleId
        If Me.RoleCode > 0 OrElse Not String.IsNullOrEmpty(Me.RoleName) Then
            If Me.LaborRoleId = Long.MinValue OrElse Me.LaborRoleId = 0 Then
                _isValid = False
                Me.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: RoleId doesn't exists", RecordNumber)))
            End If
        End If

        ' The external validator runs only when every built-in rule passed, and its return value
        ' replaces _isValid, so it can reject the record but cannot rescue one that already
        ' failed.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' Marked last, so IsValid calls Validate only once, on its first read; later reads return
        ' the stored result.
        _hasBeenValidated = True
    End Sub

    <XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))

        End Set
    End Property

    ''' <summary>
    ''' Position of this record in the import source; it appears in every validation message.
    ''' </summary>
    Private _recordNumber As Integer

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a human-readable label from EmployeeName, LaborDay, PunchType and Time; it is
    ''' recomputed on each read, so it reflects the current property values.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim descriptionBuilder As New StringBuilder
            descriptionBuilder.Append(String.Format("Name: {0} | ", EmployeeName))
            descriptionBuilder.Append(String.Format("LaborDay: {0} | ", LaborDay))
            descriptionBuilder.Append(String.Format("PunchType: {0}", PunchType))
            descriptionBuilder.Append(String.Format("Time: {0}", Time))
            Return descriptionBuilder.ToString
        End Get
    End Property

    ''' <summary>
    ''' Starts False; the class itself never sets it, so it changes only through the property
    ''' setter.
    ''' </summary>
    Private _recordImported As Boolean = False

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True; this class never checks it, and it changes only through the property
    ''' setter.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Backing fields are hidden from the debugger so only the public properties appear there.
    ''' Constructors write these fields directly, which skips change notification and the Items
    ''' reset done by the setters.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _punchType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _laborDay As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _time As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _source As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _employeeName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _employeeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _jobCode As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _jobName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _posJobCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _roleCode As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _roleName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _payRate As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _employeeId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _laborJobTypeId As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _laborRoleId As Int32

    ''' <summary>
    ''' Every setter follows one pattern: act only when the value really changes, then drop the
    ''' _items cache and raise OnPropertyChanged. The three-way test lets Nothing replace a string,
    ''' or be replaced by one, without calling Equals on a null field.
    ''' </summary>
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' Example: the field holds Nothing and the value is "12", so the first clause matches;
            ' the field holds "12" and the value is "12", so no clause matches and no notification
            ' fires.
            If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                _storeNumber = value
                ' Clearing the cache makes the next Items read rebuild the dictionary from the
                ' current fields, so Items never returns a stale value.
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property PunchType() As String
        Get
            Return _punchType
        End Get
        Set(ByVal value As String)
            If (_punchType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _punchType.Equals(value)) OrElse (value Is Nothing AndAlso _punchType IsNot Nothing) Then
                _punchType = value
                _items = Nothing
                OnPropertyChanged("PunchType")
            End If
        End Set
    End Property

    Public Overridable Property LaborDay() As DateTime
        Get
            Return _laborDay
        End Get
        Set(ByVal value As DateTime)
            ' A boxed DateTime is never Nothing, so in practice only the Equals clause decides
            ' whether the new date counts as a change.
            If (CObj(_laborDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _laborDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_laborDay) IsNot Nothing) Then
                _laborDay = value
                _items = Nothing
                OnPropertyChanged("LaborDay")
            End If
        End Set
    End Property

    Public Overridable Property Time() As DateTime
        Get
            Return _time
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_time) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _time.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_time) IsNot Nothing) Then
                _time = value
                _items = Nothing
                OnPropertyChanged("Time")
            End If
        End Set
    End Property

    Public Overridable Property Source() As String
        Get
            Return _source
        End Get
        Set(ByVal value As String)
            If (_source Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _source.Equals(value)) OrElse (value Is Nothing AndAlso _source IsNot Nothing) Then
                _source = value
                _items = Nothing
                OnPropertyChanged("Source")
            End If
        End Set
    End Property

    Public Overridable Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            If (_status Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (value Is Nothing AndAlso _status IsNot Nothing) Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property EmployeeName() As String
        Get
            Return _employeeName
        End Get
        Set(ByVal value As String)
            If (_employeeName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _employeeName.Equals(value)) OrElse (value Is Nothing AndAlso _employeeName IsNot Nothing) Then
                _employeeName = value
                _items = Nothing
                OnPropertyChanged("EmployeeName")
            End If
        End Set
    End Property

    Public Overridable Property EmployeeNumber() As String
        Get
            Return _employeeNumber
        End Get
        Set(ByVal value As String)
            If (_employeeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _employeeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _employeeNumber IsNot Nothing) Then
                _employeeNumber = value
                _items = Nothing
                OnPropertyChanged("EmployeeNumber")
            End If
        End Set
    End Property

    Public Overridable Property JobCode() As Int32
        Get
            Return _jobCode
        End Get
        Set(ByVal value As Int32)
            ' For this Int32, as for the other numeric and date setters, boxing never yields
            ' Nothing, so only Equals decides; setting the same number twice raises no second
            ' notification.
            If (CObj(_jobCode) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _jobCode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_jobCode) IsNot Nothing) Then
                _jobCode = value
                _items = Nothing
                OnPropertyChanged("JobCode")
            End If
        End Set
    End Property

    Public Overridable Property JobName() As String
        Get
            Return _jobName
        End Get
        Set(ByVal value As String)
            If (_jobName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _jobName.Equals(value)) OrElse (value Is Nothing AndAlso _jobName IsNot Nothing) Then
                _jobName = value
                _items = Nothing
                OnPropertyChanged("JobName")
            End If
        End Set
    End Property

    Public Overridable Property PosJobCode() As String
        Get
            Return _posJobCode
        End Get
        Set(ByVal value As String)
            If (_posJobCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _posJobCode.Equals(value)) OrElse (value Is Nothing AndAlso _posJobCode IsNot Nothing) Then
                _posJobCode = value
                _items = Nothing
                OnPropertyChanged("PosJobCode")
            End If
        End Set
    End Property

    Public Overridable Property RoleCode() As Int32
        Get
            Return _roleCode
        End Get
        Set(ByVal value As Int32)
            If (CObj(_roleCode) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _roleCode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_roleCode) IsNot Nothing) Then
                _roleCode = value
                _items = Nothing
                OnPropertyChanged("RoleCode")
            End If
        End Set
    End Property

    Public Overridable Property RoleName() As String
        Get
            Return _roleName
        End Get
        Set(ByVal value As String)
            If (_roleName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _roleName.Equals(value)) OrElse (value Is Nothing AndAlso _roleName IsNot Nothing) Then
                _roleName = value
                _items = Nothing
                OnPropertyChanged("RoleName")
            End If
        End Set
    End Property

    Public Overridable Property PayRate() As Double
        Get
            Return _payRate
        End Get
        Set(ByVal value As Double)
            ' Double.Equals is an exact comparison, so a pay rate that differs only in its last
            ' binary digit still counts as a change and raises a notification.
            If (CObj(_payRate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _payRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_payRate) IsNot Nothing) Then
                _payRate = value
                _items = Nothing
                OnPropertyChanged("PayRate")
            End If
        End Set
    End Property

    ' Mapped fields
    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            ' EntityId is expected to be resolved from StoreNumber elsewhere; Validate treats 0 or
            ' Long.MinValue here as a store number that was not found.
            If (CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing) Then
                _entityId = value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    Public Overridable Property EmployeeId() As Long
        Get
            Return _employeeId
        End Get
        Set(ByVal value As Long)
            ' Validate rejects 0 or Long.MinValue here when a name or number was supplied,
            ' treating the employee as not found.
            If (CObj(_employeeId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _employeeId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_employeeId) IsNot Nothing) Then
                _employeeId = value
                _items = Nothing
                OnPropertyChanged("EmployeeId")
            End If
        End Set
    End Property

    Public Overridable Property LaborJobTypeId() As Int32
        Get
            Return _laborJobTypeId
        End Get
        Set(ByVal value As Int32)
            ' Validate inspects this only when JobCode, JobName or PosJobCode was supplied; 0 then
            ' means the job was not resolved.
            If (CObj(_laborJobTypeId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _laborJobTypeId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_laborJobTypeId) IsNot Nothing) Then
                _laborJobTypeId = value
                _items = Nothing
                OnPropertyChanged("LaborJobTypeId")
            End If
        End Set
    End Property

    Public Overridable Property LaborRoleId() As Int32
        Get
            Return _laborRoleId
        End Get
        Set(ByVal value As Int32)
            ' Validate inspects this only when RoleCode or RoleName was supplied; 0 then means the
            ' role was not resolved.
            If (CObj(_laborRoleId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _laborRoleId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_laborRoleId) IsNot Nothing) Then
                _laborRoleId = value
                _items = Nothing
                OnPropertyChanged("LaborRoleId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its type default: strings Nothing, numbers 0, dates DateTime.MinValue.
    ''' A date left this way is caught by Validate only if it equals MxConstants.DATETIME_NULL.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, in the same order as the parameters, so no OnPropertyChanged fires
    ''' while the record is being built.
    ''' </summary>
    Public Sub New(ByVal storeNumber As String, ByVal punchType As String, ByVal laborDay As DateTime, ByVal time As DateTime, ByVal source As String, ByVal status As String, ByVal employeeName As String, ByVal employeeNumber As String, ByVal jobCode As Int32, ByVal jobName As String, ByVal posJobCode As String, ByVal roleCode As Int32, ByVal roleName As String, ByVal payRate As Double, ByVal entityId As Long, ByVal employeeId As Long, ByVal laborJobTypeId As Int32, ByVal laborRoleId As Int32)
        _storeNumber = storeNumber
        _punchType = punchType
        _laborDay = laborDay
        _time = time
        _source = source
        _status = status
        _employeeName = employeeName
        _employeeNumber = employeeNumber
        _jobCode = jobCode
        _jobName = jobName
        _posJobCode = posJobCode
        _roleCode = roleCode
        _roleName = roleName
        _payRate = payRate
        _entityId = entityId
        _employeeId = employeeId
        _laborJobTypeId = laborJobTypeId
        _laborRoleId = laborRoleId
    End Sub

    ''' <summary>
    ''' Missing or unreadable columns fall back to the given defaults: Nothing for strings, 0 for
    ''' numbers, MxConstants.DATETIME_NULL for dates. Validate then reports those gaps as missing or
    ''' unmapped values.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _storeNumber = DataHelper.TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
        _punchType = DataHelper.TryGetValueFromRow(Of String)(row, "PunchType", Nothing)
        _laborDay = DataHelper.TryGetValueFromRow(Of DateTime)(row, "LaborDay", MxConstants.DATETIME_NULL)
        _time = DataHelper.TryGetValueFromRow(Of DateTime)(row, "Time", MxConstants.DATETIME_NULL)
        _source = DataHelper.TryGetValueFromRow(Of String)(row, "Source", Nothing)
        _status = DataHelper.TryGetValueFromRow(Of String)(row, "Status", Nothing)
        _employeeName = DataHelper.TryGetValueFromRow(Of String)(row, "EmployeeName", Nothing)
        _employeeNumber = DataHelper.TryGetValueFromRow(Of String)(row, "EmployeeNumber", Nothing)
        _jobCode = DataHelper.TryGetValueFromRow(Of Int32)(row, "JobCode", 0)
        _jobName = DataHelper.TryGetValueFromRow(Of String)(row, "JobName", Nothing)
        _posJobCode = DataHelper.TryGetValueFromRow(Of String)(row, "PosJobCode", Nothing)
        _roleCode = DataHelper.TryGetValueFromRow(Of Int32)(row, "RoleCode", 0)
        _roleName = DataHelper.TryGetValueFromRow(Of String)(row, "RoleName", Nothing)
        _payRate = DataHelper.TryGetValueFromRow(Of Double)(row, "PayRate", 0)
        _entityId = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityId", 0)
        _employeeId = DataHelper.TryGetValueFromRow(Of Long)(row, "EmployeeId", 0)
        _laborJobTypeId = DataHelper.TryGetValueFromRow(Of Int32)(row, "LaborJobTypeId", 0)
        _laborRoleId = DataHelper.TryGetValueFromRow(Of Int32)(row, "LaborRoleId", 0)
    End Sub

    ''' <summary>
    ''' Delegates with closeAfterRead True, so the reader is closed after this single row; a caller
    ''' looping over many rows must use the two-argument overload with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row only; the caller must already have advanced the reader onto a row.
    ''' Defaults match the DataRow constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _punchType = DataHelper.TryGetValueFromReader(Of String)(reader, "PunchType", Nothing)
        _laborDay = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "LaborDay", MxConstants.DATETIME_NULL)
        _time = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "Time", MxConstants.DATETIME_NULL)
        _source = DataHelper.TryGetValueFromReader(Of String)(reader, "Source", Nothing)
        _status = DataHelper.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
        _employeeName = DataHelper.TryGetValueFromReader(Of String)(reader, "EmployeeName", Nothing)
        _employeeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "EmployeeNumber", Nothing)
        _jobCode = DataHelper.TryGetValueFromReader(Of Int32)(reader, "JobCode", 0)
        _jobName = DataHelper.TryGetValueFromReader(Of String)(reader, "JobName", Nothing)
        _posJobCode = DataHelper.TryGetValueFromReader(Of String)(reader, "PosJobCode", Nothing)
        _roleCode = DataHelper.TryGetValueFromReader(Of Int32)(reader, "RoleCode", 0)
        _roleName = DataHelper.TryGetValueFromReader(Of String)(reader, "RoleName", Nothing)
        _payRate = DataHelper.TryGetValueFromReader(Of Double)(reader, "PayRate", 0)
        _entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", 0)
        _employeeId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EmployeeId", 0)
        _laborJobTypeId = DataHelper.TryGetValueFromReader(Of Int32)(reader, "LaborJobTypeId", 0)
        _laborRoleId = DataHelper.TryGetValueFromReader(Of Int32)(reader, "LaborRoleId", 0)
        ' Closing here ends the reader for everyone sharing it, which is why the one-argument
        ' overload suits single-row reads only.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Get an instance of TimePunchImport using data from the dictionary. This method is safe to call from 
    ''' grid callbacks - it does not modify the dictionary or otherwise interfere with the EntityItem cache.
    ''' </summary>
    ''' <param name="dictionary"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Unlike the row and reader constructors, string defaults here are String.Empty rather
        ' than Nothing; Validate's IsNullOrEmpty checks treat both alike, but other code comparing
        ' to Nothing would not.
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _punchType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PunchType", String.Empty)
        _laborDay = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LaborDay", MxConstants.DATETIME_NULL)
        _time = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "Time", MxConstants.DATETIME_NULL)
        _source = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Source", String.Empty)
        _status = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
        _employeeName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeName", String.Empty)
        _employeeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeNumber", String.Empty)
        _jobCode = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "JobCode", 0)
        _jobName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "JobName", String.Empty)
        _posJobCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PosJobCode", String.Empty)
        _roleCode = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "RoleCode", 0)
        _roleName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RoleName", String.Empty)
        _payRate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PayRate", 0)
        _entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", 0)
        _employeeId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeId", 0)
        _laborJobTypeId = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "LaborJobTypeId", 0)
        _laborRoleId = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "LaborRoleId", 0)
    End Sub

    ''' <summary>
    ''' Create another instance of TimePunchImport by copying the data from this one.
    ''' </summary>
    ''' <param name="source">The object to copy data from.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal source As TimePunchImport)
        ' Goes through the property setters rather than the fields, so each value that differs
        ' from the new, blank object raises OnPropertyChanged and resets _items. Validation state,
        ' RecordNumber and the external validator are not copied.
        StoreNumber = source.StoreNumber
        PunchType = source.PunchType
        LaborDay = source.LaborDay
        Time = source.Time
        ' Me is needed because the parameter named source hides the Source property inside this
        ' constructor.
        Me.Source = source.Source
        Status = source.Status
        EmployeeName = source.EmployeeName
        EmployeeNumber = source.EmployeeNumber
        JobCode = source.JobCode
        JobName = source.JobName
        PosJobCode = source.PosJobCode
        RoleCode = source.RoleCode
        RoleName = source.RoleName
        PayRate = source.PayRate
        EntityId = source.EntityId
        EmployeeId = source.EmployeeId
        LaborJobTypeId = source.LaborJobTypeId
        LaborRoleId = source.LaborRoleId
    End Sub

    ''' <summary>
    ''' Lazily built snapshot of the eighteen data fields; set to Nothing by every setter that
    ''' changes a value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Boxing copies each numeric and date field at build time, so later field writes that
            ' bypass the setters would not show up until the cache is cleared.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("PunchType", _punchType)
                _items.Add("LaborDay", _laborDay)
                _items.Add("Time", _time)
                _items.Add("Source", _source)
                _items.Add("Status", _status)
                _items.Add("EmployeeName", _employeeName)
                _items.Add("EmployeeNumber", _employeeNumber)
                _items.Add("JobCode", _jobCode)
                _items.Add("JobName", _jobName)
                _items.Add("PosJobCode", _posJobCode)
                _items.Add("RoleCode", _roleCode)
                _items.Add("RoleName", _roleName)
                _items.Add("PayRate", _payRate)
                _items.Add("EntityId", _entityId)
                _items.Add("EmployeeId", _employeeId)
                _items.Add("LaborJobTypeId", _laborJobTypeId)
                _items.Add("LaborRoleId", _laborRoleId)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Holds the single instance handed out by Empty; it is created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TimePunchImport
    ''' <summary>
    ''' Every call after the first returns the same object, so a change made to it is visible to all
    ''' callers of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TimePunchImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TimePunchImport
                With emptyInstance
                    .StoreNumber = String.Empty
                    .PunchType = String.Empty
                    .LaborDay = MxConstants.DATETIME_NULL
                    .Time = MxConstants.DATETIME_NULL
                    .Source = String.Empty
                    .Status = String.Empty
                    .EmployeeName = String.Empty
                    .EmployeeNumber = String.Empty
                    ' Assigning Nothing to an Int32, Long or Double property stores that type's
                    ' default, 0, so these numeric fields end up zero rather than null.
                    .JobCode = Nothing
                    .JobName = String.Empty
                    .PosJobCode = String.Empty
                    .RoleCode = Nothing
                    .RoleName = String.Empty
                    .PayRate = Nothing
                    .EntityId = Nothing
                    .EmployeeId = Nothing
                    .LaborJobTypeId = Nothing
                    .LaborRoleId = Nothing
                End With
                ' The instance is fully populated before it is published to _empty, so later
                ' callers never receive a half-built record.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns a new collection on each call, with the same eighteen properties in the same order
    ''' as Items; callers that map columns by position rely on that order.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoCollection As PropertyInfoCollection = New PropertyInfoCollection()
        Dim dtoType As Type = GetType(TimePunchImport)
        propertyInfoCollection.Add(dtoType.GetProperty("StoreNumber"))
        propertyInfoCollection.Add(dtoType.GetProperty("PunchType"))
        propertyInfoCollection.Add(dtoType.GetProperty("LaborDay"))
        propertyInfoCollection.Add(dtoType.GetProperty("Time"))
        propertyInfoCollection.Add(dtoType.GetProperty("Source"))
        propertyInfoCollection.Add(dtoType.GetProperty("Status"))
        propertyInfoCollection.Add(dtoType.GetProperty("EmployeeName"))
        propertyInfoCollection.Add(dtoType.GetProperty("EmployeeNumber"))
        propertyInfoCollection.Add(dtoType.GetProperty("JobCode"))
        propertyInfoCollection.Add(dtoType.GetProperty("JobName"))
        propertyInfoCollection.Add(dtoType.GetProperty("PosJobCode"))
        propertyInfoCollection.Add(dtoType.GetProperty("RoleCode"))
        propertyInfoCollection.Add(dtoType.GetProperty("RoleName"))
        propertyInfoCollection.Add(dtoType.GetProperty("PayRate"))
        propertyInfoCollection.Add(dtoType.GetProperty("EntityId"))
        propertyInfoCollection.Add(dtoType.GetProperty("EmployeeId"))
        propertyInfoCollection.Add(dtoType.GetProperty("LaborJobTypeId"))
        propertyInfoCollection.Add(dtoType.GetProperty("LaborRoleId"))
        Return propertyInfoCollection
    End Function

    ''' <summary>
    ''' Reader mapping uses exactly the same property list and order as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
