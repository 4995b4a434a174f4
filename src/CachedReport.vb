' Represents one cached-report record as a serializable, change-tracking entity with status and
' type enums, twenty-one backing fields behind notifying properties, and helpers that classify the
' status. The reader, dictionary and argument-list constructors write fields directly, while the
' copy constructor goes through the property setters. Every setter compares the old and new
' values, clears the cached Items dictionary and then raises a property-changed notification, so
' the next read of Items is rebuilt from current field values. Shared members supply a lazily
' created Empty instance and a reflected list of the mapped properties.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

''' <summary>
''' Binary serialization copies every field, including the cached _items dictionary and the stored
''' exception.
''' </summary>
<Serializable()>
Public Class CachedReport
    Inherits EntityBase

    ''' <summary>
    ''' Values are stored as Short and run from -1 to 11. Zero is not a declared member, yet the
    ''' reader, dictionary and Empty paths all default to CType(0, CachedReportStatus). Pending and
    ''' Processing carry the same description text, so that text cannot tell the two apart.
    ''' </summary>
    Public Enum CachedReportStatus As Short
        ''' <summary>
        ''' NotDownloaded, Failed and Empty make IsPending, IsProcessing, IsReady and IsHidden all
        ''' False, as does the undeclared 0.
        ''' </summary>
        <EnumDescription("Not Downloaded")> NotDownloaded = -1
        <EnumDescription("Processing")> Pending = 1
        <EnumDescription("Processing")> Processing = 2
        <EnumDescription("Ready")> Ready = 3
        <EnumDescription("Downloaded")> Downloaded = 4
        <EnumDescription("Hidden")> Hidden = 5
        ''' <summary>
        ''' ProcessingHidden, PendingHidden, QueuedHidden and Hidden are the counterparts that
        ''' CombineStatus maps Processing, Pending, Queued and Ready onto.
        ''' </summary>
        <EnumDescription("Processing Hidden")> ProcessingHidden = 6
        <EnumDescription("Pending Hidden")> PendingHidden = 7
        <EnumDescription("Failed")> Failed = 8
        <EnumDescription("Queued")> Queued = 9
        <EnumDescription("Queued Hidden")> QueuedHidden = 10
        <EnumDescription("Empty")> Empty = 11
    End Enum

    ''' <summary>
    ''' Values 1 through 8 are stored as Short. Several descriptions differ from the member names,
    ''' for example Crystal is described as "Report" and XSLTExport as "Data Export". Zero is again
    ''' undeclared but used as the default.
    ''' </summary>
    Public Enum CachedReportType As Short
        <EnumDescription("Report")> Crystal = 1
        <EnumDescription("Business Analytics")> BusinessAnalytics = 2
        <EnumDescription("Reporting Services")> ReportingServices = 3
        <EnumDescription("Data Export")> XSLTExport = 4
        <EnumDescription("Zip Archive")> ZipArchive = 5
        <EnumDescription("Acknowledgement File")> Acknowlegement = 6
        <EnumDescription("Combined PDF")> CombinedPdf = 7
        <EnumDescription("Any")> Any = 8
    End Enum

#Region "CachedReport Constructors"
    ''' <summary>
    ''' Leaves every field at its language default (0, Nothing, Guid.Empty, Date.MinValue) rather
    ''' than the sentinels the other constructors use. Empty starts from this instance and
    ''' overwrites it through the setters.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly, so no property-changed notifications are raised and no
    ''' comparisons are made. The argument order matches the key order of Items and
    ''' PropertyInformation.
    ''' </summary>
    Public Sub New(ByVal cachedReportID As Integer, _
                   ByVal reportFile As String, _
                   ByVal parameters As String, _
                   ByVal parameterHash As Integer, _
                   ByVal outputFile As String, _
                   ByVal generatedOn As Date, _
                   ByVal countUsed As Integer, _
                   ByVal title As String, _
                   ByVal reportType As CachedReportType, _
                   ByVal userID As Long, _
                   ByVal userName As String, _
                   ByVal reportStatus As CachedReportStatus, _
                   ByVal lastDownloadUserID As Long, _
                   ByVal lastDownloadUserName As String, _
                   ByVal lastDownloadDate As Date, _
                   ByVal processID As Guid, _
                   ByVal stableDate As Date, _
                   ByVal downloadFileName As String, _
                   ByVal xsltQueueExportId As Long?, _
                   ByVal xsltManagerId As Long?, _
                   ByVal providerType As Short?)
        Me._cachedReportID = cachedReportID
        Me._reportFile = reportFile
        Me._parameters = parameters
        Me._parameterHash = parameterHash
        Me._outputFile = outputFile
        Me._generatedOn = generatedOn
        Me._countUsed = countUsed
        Me._title = title
        Me._reportType = reportType
        Me._userID = userID
        Me._userName = userName
        Me._reportStatus = reportStatus
        Me._lastDownloadUserID = lastDownloadUserID
        Me._lastDownloadUserName = lastDownloadUserName
        Me._lastDownloadDate = lastDownloadDate
        Me._processID = processID
        Me._stableDate = stableDate
        Me._downloadFileName = downloadFileName
        Me._xsltQueueExportId = xsltQueueExportId
        Me._xsltManagerId = xsltManagerId
        Me._providerType = providerType
    End Sub

    ''' <summary>
    ''' Passes True for closeAfterRead, so the reader is closed after this one row. A caller looping
    ''' over several rows needs the two-argument overload with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each column is looked up by name with a per-type value passed as the third argument.
        ' Those values are Integer.MinValue or Long.MinValue for numbers, Nothing for strings and
        ' nullables, MxConstants.DATETIME_NULL for dates, and 0 cast to the enum types.
        Me._cachedReportID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CachedReportID", Integer.MinValue)
        Me._reportFile = DataHelper.TryGetValueFromReader(Of String)(reader, "ReportFile", Nothing)
        Me._parameters = DataHelper.TryGetValueFromReader(Of String)(reader, "Parameters", Nothing)
        Me._parameterHash = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ParameterHash", Integer.MinValue)
        Me._outputFile = DataHelper.TryGetValueFromReader(Of String)(reader, "OutputFile", Nothing)
        Me._generatedOn = DataHelper.TryGetValueFromReader(Of Date)(reader, "GeneratedOn", MxConstants.DATETIME_NULL)
        Me._countUsed = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CountUsed", Integer.MinValue)
        Me._title = DataHelper.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        ' A fallback of CType(0, CachedReportType) is not a declared member, so no enum
        ' description applies to it.
        Me._reportType = DataHelper.TryGetValueFromReader(Of CachedReportType)(reader, "ReportType", CType(0, CachedReportType))
        Me._userID = DataHelper.TryGetValueFromReader(Of Long)(reader, "UserID", Long.MinValue)
        Me._userName = DataHelper.TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
        Me._reportStatus = DataHelper.TryGetValueFromReader(Of CachedReportStatus)(reader, "ReportStatus", CType(0, CachedReportStatus))
        Me._lastDownloadUserID = DataHelper.TryGetValueFromReader(Of Long)(reader, "LastDownloadUserID", Long.MinValue)
        Me._lastDownloadUserName = DataHelper.TryGetValueFromReader(Of String)(reader, "LastDownloadUserName", Nothing)
        Me._lastDownloadDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "LastDownloadDate", MxConstants.DATETIME_NULL)
        ' In VB, Nothing for a Guid is Guid.Empty, so a missing ProcessID becomes the all-zero
        ' Guid rather than a null reference.
        Me._processID = DataHelper.TryGetValueFromReader(Of Guid)(reader, "ProcessID", Nothing)
        Me._stableDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "StableDate", MxConstants.DATETIME_NULL)
        Me._downloadFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "DownloadFileName", Nothing)
        ' The nullable ids fall back to Nothing, so a missing column leaves HasValue False instead
        ' of a sentinel number.
        Me._xsltQueueExportId = DataHelper.TryGetValueFromReader(Of Long?)(reader, "XsltQueueExportId", Nothing)
        Me._xsltManagerId = DataHelper.TryGetValueFromReader(Of Long?)(reader, "XsltManagerId", Nothing)
        Me._providerType = DataHelper.TryGetValueFromReader(Of Short?)(reader, "ProviderType", Nothing)
        ' The reader is closed only after all twenty-one reads, because closing it earlier would
        ' make the remaining lookups read from a closed reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys as the reader constructor, but strings fall back to String.Empty instead
    ''' of Nothing. A missing ReportFile is therefore "" here but Nothing from a reader, and code
    ''' testing these strings must accept both. The keys match those Items produces, and Items is a
    ''' Dictionary that implements IDictionary, so it can be passed straight in.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._cachedReportID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CachedReportID", Integer.MinValue)
        Me._reportFile = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportFile", String.Empty)
        Me._parameters = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Parameters", String.Empty)
        Me._parameterHash = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ParameterHash", Integer.MinValue)
        Me._outputFile = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OutputFile", String.Empty)
        Me._generatedOn = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "GeneratedOn", MxConstants.DATETIME_NULL)
        Me._countUsed = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CountUsed", Integer.MinValue)
        Me._title = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        Me._reportType = DataHelper.TryGetValueFromDictionary(Of CachedReportType)(dictionary, "ReportType", CType(0, CachedReportType))
        Me._userID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Long.MinValue)
        Me._userName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        Me._reportStatus = DataHelper.TryGetValueFromDictionary(Of CachedReportStatus)(dictionary, "ReportStatus", CType(0, CachedReportStatus))
        Me._lastDownloadUserID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "LastDownloadUserID", Long.MinValue)
        Me._lastDownloadUserName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastDownloadUserName", String.Empty)
        Me._lastDownloadDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "LastDownloadDate", MxConstants.DATETIME_NULL)
        Me._processID = DataHelper.TryGetValueFromDictionary(Of Guid)(dictionary, "ProcessID", Nothing)
        Me._stableDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StableDate", MxConstants.DATETIME_NULL)
        Me._downloadFileName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DownloadFileName", String.Empty)
        Me._xsltQueueExportId = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "XsltQueueExportId", Nothing)
        Me._xsltManagerId = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "XsltManagerId", Nothing)
        Me._providerType = DataHelper.TryGetValueFromDictionary(Of Short?)(dictionary, "ProviderType", Nothing)
    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each value that differs from the fresh instance's
    ''' default raises OnPropertyChanged and clears _items. ReportErrorMessage is not among the
    ''' copied values.
    ''' </summary>
    Public Sub New(ByVal source As CachedReport)
        Me.CachedReportID = source.CachedReportID
        Me.ReportFile = source.ReportFile
        Me.Parameters = source.Parameters
        Me.ParameterHash = source.ParameterHash
        Me.OutputFile = source.OutputFile
        Me.GeneratedOn = source.GeneratedOn
        Me.CountUsed = source.CountUsed
        Me.Title = source.Title
        Me.ReportType = source.ReportType
        Me.UserID = source.UserID
        Me.UserName = source.UserName
        Me.ReportStatus = source.ReportStatus
        Me.LastDownloadUserID = source.LastDownloadUserID
        Me.LastDownloadUserName = source.LastDownloadUserName
        Me.LastDownloadDate = source.LastDownloadDate
        Me.ProcessID = source.ProcessID
        Me.StableDate = source.StableDate
        Me.DownloadFileName = source.DownloadFileName
        Me.XsltQueueExportId = source.XsltQueueExportId
        Me.XsltManagerId = source.XsltManagerId
        Me.ProviderType = source.ProviderType
    End Sub
#End Region

#Region "CachedReport Status Helper Properties"
    ''' <summary>
    ''' Pending (1) and Queued (9) are treated as the same visible waiting state.
    ''' </summary>
    Private ReadOnly Property IsReportPending() As Boolean
        Get
            Return Me.ReportStatus = CachedReportStatus.Pending OrElse Me.ReportStatus = CachedReportStatus.Queued
        End Get
    End Property

    ''' <summary>
    ''' These are the hidden counterparts of the two waiting states: PendingHidden (7) and
    ''' QueuedHidden (10).
    ''' </summary>
    Private ReadOnly Property IsReportPendingHidden() As Boolean
        Get
            Return Me.ReportStatus = CachedReportStatus.PendingHidden OrElse Me.ReportStatus = CachedReportStatus.QueuedHidden
        End Get
    End Property

    ''' <summary>
    ''' True for any of the four waiting statuses, whether visible or hidden.
    ''' </summary>
    Public ReadOnly Property IsPending() As Boolean
        Get
            Return Me.IsReportPending OrElse Me.IsReportPendingHidden
        End Get
    End Property

    Public ReadOnly Property IsProcessing() As Boolean
        Get
            Return Me.ReportStatus = CachedReportStatus.Processing OrElse Me.ReportStatus = CachedReportStatus.ProcessingHidden
        End Get
    End Property

    ''' <summary>
    ''' Hidden (5) and Downloaded (4) count as ready alongside Ready (3). For example, status 5
    ''' makes both IsReady and IsHidden True.
    ''' </summary>
    Public ReadOnly Property IsReady() As Boolean
        Get
            Return Me.ReportStatus = CachedReportStatus.Ready OrElse Me.ReportStatus = CachedReportStatus.Hidden OrElse Me.ReportStatus = CachedReportStatus.Downloaded
        End Get
    End Property

    ''' <summary>
    ''' Covers Hidden, PendingHidden, QueuedHidden and ProcessingHidden; the two pending-hidden
    ''' statuses come in through IsReportPendingHidden.
    ''' </summary>
    Public ReadOnly Property IsHidden() As Boolean
        Get
            Return Me.ReportStatus = CachedReportStatus.Hidden OrElse Me.IsReportPendingHidden OrElse Me.ReportStatus = CachedReportStatus.ProcessingHidden
        End Get
    End Property

    Public ReadOnly Property IsDownloaded() As Boolean
        Get
            Return Me.ReportStatus = CachedReportStatus.Downloaded
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Expiry is only possible while the current UTC time is before StableDate. For example, with
    ''' GeneratedOn 11:00, StableDate 12:00, a current time of 11:40 and expiresAfterMinutes 30, the
    ''' result is 40 &gt; 30, so True. At 12:05 the result is False whatever the age.
    ''' </summary>
    Public Function HasExpired(ByVal expiresAfterMinutes As Integer) As Boolean
        'Is expired if: less than stable date and generated more than now (start report touched) - expiration minutes (now - x minutes)
        If DateTime.UtcNow < StableDate Then
            ' TotalMinutes is fractional and the test is strict. With a limit of 30, an elapsed
            ' 30.5 minutes expires but exactly 30.0 does not.
            Return (DateTime.UtcNow - GeneratedOn).TotalMinutes > expiresAfterMinutes
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Maps a visible status to its hidden counterpart when hide is True. For example, Ready with
    ''' True gives Hidden (5), and Queued with True gives QueuedHidden (10).
    ''' </summary>
    Public Shared Function CombineStatus(ByVal status As CachedReportStatus, ByVal hide As Boolean) As CachedReportStatus
        Select Case status
            Case CachedReportStatus.Pending
                If hide Then
                    Return CachedReportStatus.PendingHidden
                End If
            Case CachedReportStatus.Queued
                If hide Then
                    Return CachedReportStatus.QueuedHidden
                End If
            Case CachedReportStatus.Processing
                If hide Then
                    Return CachedReportStatus.ProcessingHidden
                End If
            Case CachedReportStatus.Ready
                If hide Then
                    Return CachedReportStatus.Hidden
                End If
        End Select
        ' Every other combination returns the input unchanged: hide False, statuses that are
        ' already hidden, Downloaded, Failed, Empty and NotDownloaded. For example, Failed with
        ' True stays Failed.
        Return status
    End Function

    ''' <summary>
    ''' The exception is kept outside the mapped data: it is not in Items, PropertyInformation, any
    ''' constructor or Empty.
    ''' </summary>
    Private Property _reportErrorMessage As Exception
    ''' <summary>
    ''' Keeps the Exception out of XML serialization, so it does not travel with XML copies of the
    ''' entity.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property ReportErrorMessage() As Exception
        Get
            Return Me._reportErrorMessage
        End Get
        Set(ByVal value As Exception)
            'If either is null check otherwise use equals
            If (Me._reportErrorMessage Is Nothing AndAlso Not value Is Nothing) OrElse _
               ((Not value Is Nothing) AndAlso (Not Me._reportErrorMessage.Equals(value))) OrElse _
               ((value Is Nothing) AndAlso (Not Me._reportErrorMessage Is Nothing)) Then
                ' System.Exception does not override Equals, so the comparison is by reference.
                ' Assigning a different exception object with the same message still counts as a
                ' change.
                Me._reportErrorMessage = value
                Me._items = Nothing
                Me.OnPropertyChanged("ReportErrorMessage")
            End If
        End Set
    End Property

#Region "CachedReport Properties"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cachedReportID As Integer
    ''' <summary>
    ''' For a value type, CObj(x) Is Nothing is never True because boxing does not produce Nothing.
    ''' Only the Equals clause decides, so 5 to 5 is silent while 5 to 6 notifies. The same holds
    ''' for every non-nullable value property below.
    ''' </summary>
    Public Overridable Property CachedReportID() As Integer
        Get
            Return Me._cachedReportID
        End Get
        Set(ByVal value As Integer)
            If (CObj(Me._cachedReportID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._cachedReportID.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._cachedReportID) Is Nothing)) Then
                Me._cachedReportID = value
                ' _items is cleared before OnPropertyChanged, so a handler that reads Items gets a
                ' dictionary rebuilt with the new value.
                Me._items = Nothing
                Me.OnPropertyChanged("CachedReportID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportFile As String
    Public Overridable Property ReportFile() As String
        Get
            Return Me._reportFile
        End Get
        Set(ByVal value As String)
            ' Three clauses cover Nothing to text, text to different text, and text to Nothing.
            ' String.Equals is ordinal and case-sensitive, so "a.rpt" to "A.rpt" notifies, "" to
            ' Nothing notifies, and Nothing to Nothing stays silent.
            If (Me._reportFile Is Nothing AndAlso Not value Is Nothing) OrElse _
               ((Not value Is Nothing) AndAlso (Not Me._reportFile.Equals(value))) OrElse _
               ((value Is Nothing) AndAlso (Not Me._reportFile Is Nothing)) Then
                Me._reportFile = value
                Me._items = Nothing
                Me.OnPropertyChanged("ReportFile")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _parameters As String
    ''' <summary>
    ''' Setting Parameters does not touch ParameterHash; the two stay in step only when both are
    ''' assigned.
    ''' </summary>
    Public Overridable Property Parameters() As String
        Get
            Return Me._parameters
        End Get
        Set(ByVal value As String)
            If (Me._parameters Is Nothing AndAlso Not value Is Nothing) OrElse _
               ((Not value Is Nothing) AndAlso (Not Me._parameters.Equals(value))) OrElse _
               ((value Is Nothing) AndAlso (Not Me._parameters Is Nothing)) Then
                Me._parameters = value
                Me._items = Nothing
                Me.OnPropertyChanged("Parameters")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _parameterHash As Integer
    ''' <summary>
    ''' Defaults to Integer.MinValue from the reader and dictionary paths, which is distinct from
    ''' the 0 the parameterless constructor leaves.
    ''' </summary>
    Public Overridable Property ParameterHash() As Integer
        Get
            Return Me._parameterHash
        End Get
        Set(ByVal value As Integer)
            If (CObj(Me._parameterHash) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._parameterHash.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._parameterHash) Is Nothing)) Then
                Me._parameterHash = value
                Me._items = Nothing
                Me.OnPropertyChanged("ParameterHash")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _outputFile As String
    Public Overridable Property OutputFile() As String
        Get
            Return Me._outputFile
        End Get
        Set(ByVal value As String)
            If (Me._outputFile Is Nothing AndAlso Not value Is Nothing) OrElse _
               ((Not value Is Nothing) AndAlso (Not Me._outputFile.Equals(value))) OrElse _
               ((value Is Nothing) AndAlso (Not Me._outputFile Is Nothing)) Then
                Me._outputFile = value
                Me._items = Nothing
                Me.OnPropertyChanged("OutputFile")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _generatedOn As Date
    ''' <summary>
    ''' DateTime.Equals compares ticks only and ignores Kind. The same tick count with a different
    ''' Kind therefore raises no notification. HasExpired measures this value against
    ''' DateTime.UtcNow.
    ''' </summary>
    Public Overridable Property GeneratedOn() As Date
        Get
            Return Me._generatedOn
        End Get
        Set(ByVal value As Date)
            If (CObj(Me._generatedOn) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._generatedOn.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._generatedOn) Is Nothing)) Then
                Me._generatedOn = value
                Me._items = Nothing
                Me.OnPropertyChanged("GeneratedOn")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countUsed As Integer
    ''' <summary>
    ''' Missing values arrive as Integer.MinValue, so a negative count here marks an absent column
    ''' rather than a tally.
    ''' </summary>
    Public Overridable Property CountUsed() As Integer
        Get
            Return Me._countUsed
        End Get
        Set(ByVal value As Integer)
            If (CObj(Me._countUsed) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._countUsed.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._countUsed) Is Nothing)) Then
                Me._countUsed = value
                Me._items = Nothing
                Me.OnPropertyChanged("CountUsed")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _title As String
    Public Overridable Property Title() As String
        Get
            Return Me._title
        End Get
        Set(ByVal value As String)
            If (Me._title Is Nothing AndAlso Not value Is Nothing) OrElse _
               ((Not value Is Nothing) AndAlso (Not Me._title.Equals(value))) OrElse _
               ((value Is Nothing) AndAlso (Not Me._title Is Nothing)) Then
                Me._title = value
                Me._items = Nothing
                Me.OnPropertyChanged("Title")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportType As CachedReportType
    ''' <summary>
    ''' Enum Equals compares the underlying Short, so any value is accepted, including the
    ''' undeclared 0.
    ''' </summary>
    Public Overridable Property ReportType() As CachedReportType
        Get
            Return Me._reportType
        End Get
        Set(ByVal value As CachedReportType)
            If (CObj(Me._reportType) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._reportType.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._reportType) Is Nothing)) Then
                Me._reportType = value
                Me._items = Nothing
                Me.OnPropertyChanged("ReportType")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userID As Long
    Public Overridable Property UserID() As Long
        Get
            Return Me._userID
        End Get
        Set(ByVal value As Long)
            If (CObj(Me._userID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._userID.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._userID) Is Nothing)) Then
                Me._userID = value
                Me._items = Nothing
                Me.OnPropertyChanged("UserID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userName As String
    Public Overridable Property UserName() As String
        Get
            Return Me._userName
        End Get
        Set(ByVal value As String)
            If (Me._userName Is Nothing AndAlso Not value Is Nothing) OrElse _
               ((Not value Is Nothing) AndAlso (Not Me._userName.Equals(value))) OrElse _
               ((value Is Nothing) AndAlso (Not Me._userName Is Nothing)) Then
                Me._userName = value
                Me._items = Nothing
                Me.OnPropertyChanged("UserName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportStatus As CachedReportStatus
    ''' <summary>
    ''' Every Is helper and HasExpired's callers depend on this value. The setter enforces no
    ''' transition order, so any status can follow any other.
    ''' </summary>
    Public Overridable Property ReportStatus() As CachedReportStatus
        Get
            Return Me._reportStatus
        End Get
        Set(ByVal value As CachedReportStatus)
            If (CObj(Me._reportStatus) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._reportStatus.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._reportStatus) Is Nothing)) Then
                Me._reportStatus = value
                Me._items = Nothing
                Me.OnPropertyChanged("ReportStatus")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastDownloadUserID As Long
    ''' <summary>
    ''' Defaults to Long.MinValue when read without a LastDownloadUserID column.
    ''' </summary>
    Public Overridable Property LastDownloadUserID() As Long
        Get
            Return Me._lastDownloadUserID
        End Get
        Set(ByVal value As Long)
            If (CObj(Me._lastDownloadUserID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._lastDownloadUserID.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._lastDownloadUserID) Is Nothing)) Then
                Me._lastDownloadUserID = value
                Me._items = Nothing
                Me.OnPropertyChanged("LastDownloadUserID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastDownloadUserName As String
    Public Overridable Property LastDownloadUserName() As String
        Get
            Return Me._lastDownloadUserName
        End Get
        Set(ByVal value As String)
            If (Me._lastDownloadUserName Is Nothing AndAlso Not value Is Nothing) OrElse _
               ((Not value Is Nothing) AndAlso (Not Me._lastDownloadUserName.Equals(value))) OrElse _
               ((value Is Nothing) AndAlso (Not Me._lastDownloadUserName Is Nothing)) Then
                Me._lastDownloadUserName = value
                Me._items = Nothing
                Me.OnPropertyChanged("LastDownloadUserName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastDownloadDate As Date
    ''' <summary>
    ''' Defaults to MxConstants.DATETIME_NULL from the reader, dictionary and Empty paths.
    ''' </summary>
    Public Overridable Property LastDownloadDate() As Date
        Get
            Return Me._lastDownloadDate
        End Get
        Set(ByVal value As Date)
            If (CObj(Me._lastDownloadDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._lastDownloadDate.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._lastDownloadDate) Is Nothing)) Then
                Me._lastDownloadDate = value
                Me._items = Nothing
                Me.OnPropertyChanged("LastDownloadDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _processID As Guid
    ''' <summary>
    ''' Compared with Guid.Equals by value. Assigning Nothing here means Guid.Empty.
    ''' </summary>
    Public Overridable Property ProcessID() As Guid
        Get
            Return Me._processID
        End Get
        Set(ByVal value As Guid)
            If (CObj(Me._processID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._processID.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._processID) Is Nothing)) Then
                Me._processID = value
                Me._items = Nothing
                Me.OnPropertyChanged("ProcessID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stableDate As Date
    ''' <summary>
    ''' HasExpired returns False once the current UTC time reaches this value.
    ''' </summary>
    Public Overridable Property StableDate() As Date
        Get
            Return Me._stableDate
        End Get
        Set(ByVal value As Date)
            If (CObj(Me._stableDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
               ((Not CObj(value) Is Nothing) AndAlso (Not Me._stableDate.Equals(value))) OrElse _
               ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._stableDate) Is Nothing)) Then
                Me._stableDate = value
                Me._items = Nothing
                Me.OnPropertyChanged("StableDate")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _downloadFileName As String
    ''' <summary>
    ''' Like the other strings, it is Nothing from a reader but String.Empty from a dictionary or
    ''' Empty.
    ''' </summary>
    Public Overridable Property DownloadFileName() As String
        Get
            Return Me._downloadFileName
        End Get
        Set(ByVal value As String)
            If (Me._downloadFileName Is Nothing AndAlso Not value Is Nothing) OrElse _
               ((Not value Is Nothing) AndAlso (Not Me._downloadFileName.Equals(value))) OrElse _
               ((value Is Nothing) AndAlso (Not Me._downloadFileName Is Nothing)) Then
                Me._downloadFileName = value
                Me._items = Nothing
                Me.OnPropertyChanged("DownloadFileName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _xsltQueueExportId As Long?
    ''' <summary>
    ''' Two clauses cover all nullable transitions. Nothing to 5 passes the first. For 5 to Nothing,
    ''' Value.Equals receives a boxed Nothing and returns False, so the field is cleared and
    ''' notifies. 5 to 5 and Nothing to Nothing are both silent.
    ''' </summary>
    Public Overridable Property XsltQueueExportId() As Long?
        Get
            Return Me._xsltQueueExportId
        End Get
        Set(ByVal value As Long?)
            If (Not Me._xsltQueueExportId.HasValue AndAlso value.HasValue) OrElse _
               (Me._xsltQueueExportId.HasValue AndAlso Not Me._xsltQueueExportId.Value.Equals(value)) Then
                Me._xsltQueueExportId = value
                Me._items = Nothing
                Me.OnPropertyChanged("XsltQueueExportId")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _xsltManagerId As Long?
    ''' <summary>
    ''' Follows the same nullable pattern as XsltQueueExportId; Nothing stays Nothing without a
    ''' notification.
    ''' </summary>
    Public Overridable Property XsltManagerId() As Long?
        Get
            Return Me._xsltManagerId
        End Get
        Set(ByVal value As Long?)
            If (Not Me._xsltManagerId.HasValue AndAlso value.HasValue) OrElse _
               (Me._xsltManagerId.HasValue AndAlso Not Me._xsltManagerId.Value.Equals(value)) Then
                Me._xsltManagerId = value
                Me._items = Nothing
                Me.OnPropertyChanged("XsltManagerId")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _providerType As Short?
    ''' <summary>
    ''' A Short? holding a value boxes to a plain Short, so Short.Equals sees 3 and 3 as equal and
    ''' skips the notification.
    ''' </summary>
    Public Overridable Property ProviderType() As Short?
        Get
            Return Me._providerType
        End Get
        Set(ByVal value As Short?)
            If (Not Me._providerType.HasValue AndAlso value.HasValue) OrElse _
               (Me._providerType.HasValue AndAlso Not Me._providerType.Value.Equals(value)) Then
                Me._providerType = value
                Me._items = Nothing
                Me.OnPropertyChanged("ProviderType")
            End If
        End Set
    End Property
#End Region

#Region "EntityBase Overrides"

    ''' <summary>
    ''' Caches the name-to-value snapshot; Nothing means it must be rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Each setter sets the cache to Nothing rather than editing it. A dictionary obtained
            ' earlier keeps the old values, while the next read builds a new one.
            If Me._items Is Nothing Then
                ' Values are boxed copies of the fields taken now. The keys match the property
                ' names, the reader columns and the dictionary constructor's keys.
                Me._items = New Dictionary(Of String, Object) From {{"CachedReportID", Me._cachedReportID}, {"ReportFile", Me._reportFile}, {"Parameters", Me._parameters}, {"ParameterHash", Me._parameterHash}, {"OutputFile", Me._outputFile}, _
                                                                    {"GeneratedOn", Me._generatedOn}, {"CountUsed", Me._countUsed}, {"Title", Me._title}, {"ReportType", Me._reportType}, {"UserID", Me._userID}, _
                                                                    {"UserName", Me._userName}, {"ReportStatus", Me._reportStatus}, {"LastDownloadUserID", Me._lastDownloadUserID}, {"LastDownloadUserName", Me._lastDownloadUserName}, {"LastDownloadDate", Me._lastDownloadDate}, _
                                                                    {"ProcessID", Me._processID}, {"StableDate", Me._stableDate}, {"DownloadFileName", Me._downloadFileName}, {"XsltQueueExportId", Me._xsltQueueExportId}, {"XsltManagerId", Me._xsltManagerId}, _
                                                                    {"ProviderType", Me._providerType}}
            End If
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Holds the one shared Empty instance once it has been published.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CachedReport
    ''' <summary>
    ''' Returns an empty instance of the object and all of its property
    ''' values set to appropriate datatypes according to the object definition
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property [Empty]() As CachedReport
        Get
            ' Several threads can pass this check together, and each then builds its own candidate
            ' instance.
            If _empty Is Nothing Then
                Dim instance As New CachedReport()
                With instance
                    ' Assigned through the setters, so each assignment here raises a change
                    ' notification on the instance as it is built, before it is shared.
                    .CachedReportID = Integer.MinValue
                    ' Strings are set to String.Empty here, unlike the reader constructor's
                    ' Nothing.
                    .ReportFile = String.Empty
                    .Parameters = String.Empty
                    .ParameterHash = Integer.MinValue
                    .OutputFile = String.Empty
                    .GeneratedOn = MxConstants.DATETIME_NULL
                    .CountUsed = Integer.MinValue
                    .Title = String.Empty
                    ' ReportType, ReportStatus, ProcessID and the three nullable ids already hold
                    ' these values in the fresh instance. Their setters find them equal and raise
                    ' nothing.
                    .ReportType = CType(0, CachedReportType)
                    .UserID = Long.MinValue
                    .UserName = String.Empty
                    .ReportStatus = CType(0, CachedReportStatus)
                    .LastDownloadUserID = Long.MinValue
                    .LastDownloadUserName = String.Empty
                    .LastDownloadDate = MxConstants.DATETIME_NULL
                    .ProcessID = Nothing
                    .StableDate = MxConstants.DATETIME_NULL
                    .DownloadFileName = String.Empty
                    .XsltQueueExportId = Nothing
                    .XsltManagerId = Nothing
                    .ProviderType = Nothing
                End With
                ' Stores the candidate only if _empty is still Nothing. The first thread to
                ' publish wins, and the losing threads' instances are dropped.
                System.Threading.Interlocked.CompareExchange(_empty, instance, Nothing)
            End If
            ' Reads the field again so every thread returns the published instance, not its own
            ' candidate.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call in the same order as Items. Type.GetProperty returns
    ''' Nothing for an unknown name, so renaming a property without changing its string here adds a
    ''' Nothing entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfo As New PropertyInfoCollection()
        Dim objType As Type = GetType(CachedReport)
        propertyInfo.Add(objType.GetProperty("CachedReportID"))
        propertyInfo.Add(objType.GetProperty("ReportFile"))
        propertyInfo.Add(objType.GetProperty("Parameters"))
        propertyInfo.Add(objType.GetProperty("ParameterHash"))
        propertyInfo.Add(objType.GetProperty("OutputFile"))
        propertyInfo.Add(objType.GetProperty("GeneratedOn"))
        propertyInfo.Add(objType.GetProperty("CountUsed"))
        propertyInfo.Add(objType.GetProperty("Title"))
        propertyInfo.Add(objType.GetProperty("ReportType"))
        propertyInfo.Add(objType.GetProperty("UserID"))
        propertyInfo.Add(objType.GetProperty("UserName"))
        propertyInfo.Add(objType.GetProperty("ReportStatus"))
        propertyInfo.Add(objType.GetProperty("LastDownloadUserID"))
        propertyInfo.Add(objType.GetProperty("LastDownloadUserName"))
        propertyInfo.Add(objType.GetProperty("LastDownloadDate"))
        propertyInfo.Add(objType.GetProperty("ProcessID"))
        propertyInfo.Add(objType.GetProperty("StableDate"))
        propertyInfo.Add(objType.GetProperty("DownloadFileName"))
        propertyInfo.Add(objType.GetProperty("XsltQueueExportId"))
        propertyInfo.Add(objType.GetProperty("XsltManagerId"))
        propertyInfo.Add(objType.GetProperty("ProviderType"))
        Return propertyInfo
    End Function

    ''' <summary>
    ''' Returns the collection of property information
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Used by the Data Layer</remarks>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns a fresh copy of the same list PropertyInformation builds, so callers can modify
        ' it freely.
        Return PropertyInformation()
    End Function
#End Region

End Class
