' Holds the settings of one data import task as a change-tracked entity: thirty backing fields,
' each exposed through an overridable property. Each setter compares the old and new value, and
' only on a real change does it clear the cached Items dictionary and then call OnPropertyChanged.
' An instance can be filled from positional arguments, from an IDataReader, from an IDictionary
' keyed by property name, or by copying another task through its setters. Items rebuilds a
' name-to-value map from the fields only when the cache is Nothing, so every setter must reset
' _items to keep that map current. Empty supplies a shared instance, and PropertyInformation
' returns the reflected property list; both use the same property names.
Option Strict On

Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Partial Public Class DataImportTask

#Region "Fields"
    ''' <summary>
    ''' Backing fields for the public properties below. DebuggerBrowsableState.Never hides them from
    ''' the debugger's variable windows, so only the properties show there. The constructors that
    ''' take arguments, a reader or a dictionary write these fields directly and skip the setters,
    ''' so no change notification fires while such an instance is being built.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskNameId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskDescription As String
    ''' <summary>
    ''' Byte fields such as this one hold 0 to 255. No setter or constructor in this class checks
    ''' the value against a narrower range.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importType As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importSourceType As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sourceFolder As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sourceFileName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _auditLogFolder As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _auditLogFileName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _auditLogLevel As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoStart As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _delimitedIncludesHeader As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _delimitedDelimiter As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ediMapping As Byte
    ''' <summary>
    ''' For these Long identifiers, the reader and dictionary constructors pass Long.MinValue as
    ''' their fallback, and Empty sets Long.MinValue. The parameterless constructor leaves them at
    ''' 0, so those starting points differ.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapSourceSystemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importEntityID As Long
    ''' <summary>
    ''' The explicit False initializers match the Boolean default and change nothing at run time. A
    ''' task built with the parameterless constructor starts with every flag False.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapEntity As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapEmployee As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapJob As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapSalesItem As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapSalesItemGroup As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapSalesItemDepartment As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapSalesItemCategory As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapItem As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapItemGroup As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _importMapItemSubGroup As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _validationMode As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preprocessWithXSLT As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cSVFileSource As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _header As String
    ''' <summary>
    ''' Shared cache behind Empty. It is created on first access, and the same instance is then
    ''' returned to every caller in the process.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DataImportTask
    ''' <summary>
    ''' Cache for Items. Nothing means the map is not yet built or is out of date. Every setter
    ''' resets it to Nothing on a real change, and Items rebuilds it on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Properties"

    ''' <summary>
    ''' Every property follows one pattern. The getter returns the backing field. The setter writes
    ''' the field, clears the Items cache and calls OnPropertyChanged only when the new value
    ''' differs, so assigning the current value again changes nothing and raises nothing.
    ''' </summary>
    Public Overridable Property TaskNameId() As Integer
        Get
            Return _taskNameId
        End Get
        Set(ByVal value As Integer)
            ' CObj boxes a value type, and a boxed Integer is never Nothing, so the first and
            ' third clauses are always False and the middle Equals test decides alone. For
            ' example, with the field at 5, assigning 5 makes Equals True and nothing happens;
            ' assigning 6 writes the field, clears the cache and notifies.
            If (CObj(_taskNameId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taskNameId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taskNameId) IsNot Nothing) Then
                _taskNameId = value
                ' The cache is cleared before the event is raised. A handler that reads Items
                ' while this event runs gets the new value.
                ' Clearing the cache makes the next Items read rebuild from the current fields.
                ' Without it, Items would keep returning the value from before this change.
                _items = Nothing
                OnPropertyChanged("TaskNameId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' String properties compare with String.Equals, which is ordinal and case-sensitive. Changing
    ''' "Import" to "import" therefore counts as a change and raises a notification.
    ''' </summary>
    Public Overridable Property TaskName() As String
        Get
            Return _taskName
        End Get
        Set(ByVal value As String)
            ' The clause order matters. When _taskName is Nothing the first clause is already
            ' True, so OrElse never reaches _taskName.Equals, which would otherwise be called on
            ' Nothing. Nothing to Nothing matches no clause and is ignored, while String.Empty to
            ' Nothing is a change.
            If (_taskName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _taskName.Equals(value)) OrElse (value Is Nothing AndAlso _taskName IsNot Nothing) Then
                _taskName = value
                _items = Nothing
                OnPropertyChanged("TaskName")
            End If
        End Set
    End Property

    Public Overridable Property TaskDescription() As String
        Get
            Return _taskDescription
        End Get
        Set(ByVal value As String)
            If (_taskDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _taskDescription.Equals(value)) OrElse (value Is Nothing AndAlso _taskDescription IsNot Nothing) Then
                _taskDescription = value
                _items = Nothing
                OnPropertyChanged("TaskDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Byte and compares with a plain value Equals, so assigning 3 over 3 is ignored
    ''' and 3 over 4 notifies.
    ''' </summary>
    Public Overridable Property ImportType() As Byte
        Get
            Return _importType
        End Get
        Set(ByVal value As Byte)
            If (CObj(_importType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importType) IsNot Nothing) Then
                _importType = value
                _items = Nothing
                OnPropertyChanged("ImportType")
            End If
        End Set
    End Property

    Public Overridable Property ImportSourceType() As Byte
        Get
            Return _importSourceType
        End Get
        Set(ByVal value As Byte)
            If (CObj(_importSourceType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importSourceType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importSourceType) IsNot Nothing) Then
                _importSourceType = value
                _items = Nothing
                OnPropertyChanged("ImportSourceType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The folder text is stored exactly as given. No trimming, path joining or existence check
    ''' happens in this setter, so a trailing separator or a differing case makes a different value.
    ''' </summary>
    Public Overridable Property SourceFolder() As String
        Get
            Return _sourceFolder
        End Get
        Set(ByVal value As String)
            If (_sourceFolder Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sourceFolder.Equals(value)) OrElse (value Is Nothing AndAlso _sourceFolder IsNot Nothing) Then
                _sourceFolder = value
                _items = Nothing
                OnPropertyChanged("SourceFolder")
            End If
        End Set
    End Property

    Public Overridable Property SourceFileName() As String
        Get
            Return _sourceFileName
        End Get
        Set(ByVal value As String)
            If (_sourceFileName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sourceFileName.Equals(value)) OrElse (value Is Nothing AndAlso _sourceFileName IsNot Nothing) Then
                _sourceFileName = value
                _items = Nothing
                OnPropertyChanged("SourceFileName")
            End If
        End Set
    End Property

    Public Overridable Property AuditLogFolder() As String
        Get
            Return _auditLogFolder
        End Get
        Set(ByVal value As String)
            If (_auditLogFolder Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _auditLogFolder.Equals(value)) OrElse (value Is Nothing AndAlso _auditLogFolder IsNot Nothing) Then
                _auditLogFolder = value
                _items = Nothing
                OnPropertyChanged("AuditLogFolder")
            End If
        End Set
    End Property

    Public Overridable Property AuditLogFileName() As String
        Get
            Return _auditLogFileName
        End Get
        Set(ByVal value As String)
            If (_auditLogFileName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _auditLogFileName.Equals(value)) OrElse (value Is Nothing AndAlso _auditLogFileName IsNot Nothing) Then
                _auditLogFileName = value
                _items = Nothing
                OnPropertyChanged("AuditLogFileName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' As with the other Byte properties, no range is enforced here. Empty sets this to
    ''' Byte.MinValue, which equals the default 0, so building Empty raises no notification for it.
    ''' </summary>
    Public Overridable Property AuditLogLevel() As Byte
        Get
            Return _auditLogLevel
        End Get
        Set(ByVal value As Byte)
            If (CObj(_auditLogLevel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _auditLogLevel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_auditLogLevel) IsNot Nothing) Then
                _auditLogLevel = value
                _items = Nothing
                OnPropertyChanged("AuditLogLevel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean setters notify only on a real flip, False to True or True to False. Because a boxed
    ''' Boolean is never Nothing, only the Equals clause can succeed.
    ''' </summary>
    Public Overridable Property AutoStart() As Boolean
        Get
            Return _autoStart
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_autoStart) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _autoStart.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_autoStart) IsNot Nothing) Then
                _autoStart = value
                _items = Nothing
                OnPropertyChanged("AutoStart")
            End If
        End Set
    End Property

    Public Overridable Property DelimitedIncludesHeader() As Boolean
        Get
            Return _delimitedIncludesHeader
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_delimitedIncludesHeader) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _delimitedIncludesHeader.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_delimitedIncludesHeader) IsNot Nothing) Then
                _delimitedIncludesHeader = value
                _items = Nothing
                OnPropertyChanged("DelimitedIncludesHeader")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared ordinally like the other strings, so "," and ", " are different values. Switching
    ''' between them clears the cache and notifies.
    ''' </summary>
    Public Overridable Property DelimitedDelimiter() As String
        Get
            Return _delimitedDelimiter
        End Get
        Set(ByVal value As String)
            If (_delimitedDelimiter Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _delimitedDelimiter.Equals(value)) OrElse (value Is Nothing AndAlso _delimitedDelimiter IsNot Nothing) Then
                _delimitedDelimiter = value
                _items = Nothing
                OnPropertyChanged("DelimitedDelimiter")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Another unchecked Byte. Like ImportType and ImportSourceType, it falls back to 0 in the
    ''' reader and dictionary constructors and is Byte.MinValue in Empty, which is the same number.
    ''' </summary>
    Public Overridable Property EdiMapping() As Byte
        Get
            Return _ediMapping
        End Get
        Set(ByVal value As Byte)
            If (CObj(_ediMapping) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _ediMapping.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ediMapping) IsNot Nothing) Then
                _ediMapping = value
                _items = Nothing
                OnPropertyChanged("EdiMapping")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Equals compares the full 64-bit value, so Long.MinValue and 0 are distinct, and moving
    ''' between them notifies.
    ''' </summary>
    Public Overridable Property ImportMapSourceSystemID() As Long
        Get
            Return _importMapSourceSystemID
        End Get
        Set(ByVal value As Long)
            If (CObj(_importMapSourceSystemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapSourceSystemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapSourceSystemID) IsNot Nothing) Then
                _importMapSourceSystemID = value
                _items = Nothing
                OnPropertyChanged("ImportMapSourceSystemID")
            End If
        End Set
    End Property

    Public Overridable Property ImportEntityID() As Long
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Long)
            If (CObj(_importEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importEntityID) IsNot Nothing) Then
                _importEntityID = value
                _items = Nothing
                OnPropertyChanged("ImportEntityID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' First of ten Boolean ImportMap flags that run through ImportMapItemSubGroup. Each flag is
    ''' independent: no setter here changes another flag or checks that a combination is consistent.
    ''' </summary>
    Public Overridable Property ImportMapEntity() As Boolean
        Get
            Return _importMapEntity
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapEntity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapEntity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapEntity) IsNot Nothing) Then
                _importMapEntity = value
                _items = Nothing
                OnPropertyChanged("ImportMapEntity")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapEmployee() As Boolean
        Get
            Return _importMapEmployee
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapEmployee) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapEmployee.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapEmployee) IsNot Nothing) Then
                _importMapEmployee = value
                _items = Nothing
                OnPropertyChanged("ImportMapEmployee")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapJob() As Boolean
        Get
            Return _importMapJob
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapJob) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapJob.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapJob) IsNot Nothing) Then
                _importMapJob = value
                _items = Nothing
                OnPropertyChanged("ImportMapJob")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapSalesItem() As Boolean
        Get
            Return _importMapSalesItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapSalesItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapSalesItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapSalesItem) IsNot Nothing) Then
                _importMapSalesItem = value
                _items = Nothing
                OnPropertyChanged("ImportMapSalesItem")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapSalesItemGroup() As Boolean
        Get
            Return _importMapSalesItemGroup
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapSalesItemGroup) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapSalesItemGroup.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapSalesItemGroup) IsNot Nothing) Then
                _importMapSalesItemGroup = value
                _items = Nothing
                OnPropertyChanged("ImportMapSalesItemGroup")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapSalesItemDepartment() As Boolean
        Get
            Return _importMapSalesItemDepartment
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapSalesItemDepartment) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapSalesItemDepartment.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapSalesItemDepartment) IsNot Nothing) Then
                _importMapSalesItemDepartment = value
                _items = Nothing
                OnPropertyChanged("ImportMapSalesItemDepartment")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapSalesItemCategory() As Boolean
        Get
            Return _importMapSalesItemCategory
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapSalesItemCategory) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapSalesItemCategory.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapSalesItemCategory) IsNot Nothing) Then
                _importMapSalesItemCategory = value
                _items = Nothing
                OnPropertyChanged("ImportMapSalesItemCategory")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapItem() As Boolean
        Get
            Return _importMapItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapItem) IsNot Nothing) Then
                _importMapItem = value
                _items = Nothing
                OnPropertyChanged("ImportMapItem")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapItemGroup() As Boolean
        Get
            Return _importMapItemGroup
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapItemGroup) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapItemGroup.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapItemGroup) IsNot Nothing) Then
                _importMapItemGroup = value
                _items = Nothing
                OnPropertyChanged("ImportMapItemGroup")
            End If
        End Set
    End Property

    Public Overridable Property ImportMapItemSubGroup() As Boolean
        Get
            Return _importMapItemSubGroup
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_importMapItemSubGroup) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _importMapItemSubGroup.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_importMapItemSubGroup) IsNot Nothing) Then
                _importMapItemSubGroup = value
                _items = Nothing
                OnPropertyChanged("ImportMapItemSubGroup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changes here, as with every flag, only clear Items and call OnPropertyChanged. Nothing in
    ''' this class reads the flag to alter its own behaviour.
    ''' </summary>
    Public Overridable Property ValidationMode() As Boolean
        Get
            Return _validationMode
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_validationMode) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _validationMode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_validationMode) IsNot Nothing) Then
                _validationMode = value
                _items = Nothing
                OnPropertyChanged("ValidationMode")
            End If
        End Set
    End Property

    Public Overridable Property PreprocessWithXSLT() As Boolean
        Get
            Return _preprocessWithXSLT
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_preprocessWithXSLT) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _preprocessWithXSLT.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_preprocessWithXSLT) IsNot Nothing) Then
                _preprocessWithXSLT = value
                _items = Nothing
                OnPropertyChanged("PreprocessWithXSLT")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The backing field is named _cSVFileSource, but the Items key, the reader column and the
    ''' dictionary key are all "CSVFileSource". A rename must keep those strings in step with the
    ''' property name, not with the field.
    ''' </summary>
    Public Overridable Property CSVFileSource() As Boolean
        Get
            Return _cSVFileSource
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_cSVFileSource) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cSVFileSource.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cSVFileSource) IsNot Nothing) Then
                _cSVFileSource = value
                _items = Nothing
                OnPropertyChanged("CSVFileSource")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The reader constructor defaults Header to Nothing, while the dictionary constructor and
    ''' Empty use String.Empty. The setter treats those two as different values.
    ''' </summary>
    Public Overridable Property Header() As String
        Get
            Return _header
        End Get
        Set(ByVal value As String)
            If (_header Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _header.Equals(value)) OrElse (value Is Nothing AndAlso _header IsNot Nothing) Then
                _header = value
                _items = Nothing
                OnPropertyChanged("Header")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its type default: 0 for numbers, Nothing for strings and False for
    ''' flags. This differs from Empty, which uses Integer.MinValue, Long.MinValue and String.Empty,
    ''' and no event fires because no setter runs.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns all thirty fields straight from positional arguments, with no comparison, cache
    ''' clearing or notification. Many adjacent parameters share a type, so swapping two Boolean or
    ''' two Byte arguments still compiles and stores the values in the wrong fields; callers must
    ''' follow this signature's order.
    ''' </summary>
    Public Sub New(ByVal taskNameId As Integer, ByVal taskName As String, ByVal taskDescription As String, ByVal importType As Byte, ByVal importSourceType As Byte, ByVal sourceFolder As String, ByVal sourceFileName As String, ByVal auditLogFolder As String, ByVal auditLogFileName As String, ByVal auditLogLevel As Byte, ByVal autoStart As Boolean, ByVal delimitedIncludesHeader As Boolean, ByVal delimitedDelimiter As String, ByVal ediMapping As Byte, ByVal importMapSourceSystemID As Long, ByVal importEntityID As Long, ByVal importMapEntity As Boolean, ByVal importMapEmployee As Boolean, ByVal importMapJob As Boolean, ByVal importMapSalesItem As Boolean, ByVal importMapSalesItemGroup As Boolean, ByVal importMapSalesItemDepartment As Boolean, ByVal importMapSalesItemCategory As Boolean, ByVal importMapItem As Boolean, ByVal importMapItemGroup As Boolean, ByVal importMapItemSubGroup As Boolean, ByVal validationMode As Boolean, ByVal preprocessWithXSLT As Boolean, ByVal cSVFileSource As Boolean, ByVal header As String)
        _taskNameId = taskNameId
        _taskName = taskName
        _taskDescription = taskDescription
        _importType = importType
        _importSourceType = importSourceType
        _sourceFolder = sourceFolder
        _sourceFileName = sourceFileName
        _auditLogFolder = auditLogFolder
        _auditLogFileName = auditLogFileName
        _auditLogLevel = auditLogLevel
        _autoStart = autoStart
        _delimitedIncludesHeader = delimitedIncludesHeader
        _delimitedDelimiter = delimitedDelimiter
        _ediMapping = ediMapping
        _importMapSourceSystemID = importMapSourceSystemID
        _importEntityID = importEntityID
        _importMapEntity = importMapEntity
        _importMapEmployee = importMapEmployee
        _importMapJob = importMapJob
        _importMapSalesItem = importMapSalesItem
        _importMapSalesItemGroup = importMapSalesItemGroup
        _importMapSalesItemDepartment = importMapSalesItemDepartment
        _importMapSalesItemCategory = importMapSalesItemCategory
        _importMapItem = importMapItem
        _importMapItemGroup = importMapItemGroup
        _importMapItemSubGroup = importMapItemSubGroup
        _validationMode = validationMode
        _preprocessWithXSLT = preprocessWithXSLT
        _cSVFileSource = cSVFileSource
        _header = header
    End Sub

    ''' <summary>
    ''' Passes True, so the reader is closed once this task's values have been read. Callers that
    ''' still need the same reader afterwards must use the two-argument overload with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each field comes from the column of the same name through DataHelper.TryGetValueFromReader,
    ''' with a typed fallback as the third argument. closeAfterRead decides ownership: False leaves
    ''' the reader open for the caller to keep using, for instance to build one task per row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The Integer id falls back to Integer.MinValue, matching what Empty sets, rather than the
        ' 0 that the parameterless constructor leaves.
        _taskNameId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TaskNameId", Integer.MinValue)
        ' Strings fall back to Nothing here, whereas the dictionary constructor falls back to
        ' String.Empty. Code inspecting these properties should handle both, since the setters
        ' treat them as different.
        _taskName = DataHelper.TryGetValueFromReader(Of String)(reader, "TaskName", Nothing)
        _taskDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "TaskDescription", Nothing)
        ' Byte fields fall back to 0, the same number Empty assigns through Byte.MinValue.
        _importType = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ImportType", CByte(0))
        _importSourceType = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ImportSourceType", CByte(0))
        _sourceFolder = DataHelper.TryGetValueFromReader(Of String)(reader, "SourceFolder", Nothing)
        _sourceFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "SourceFileName", Nothing)
        _auditLogFolder = DataHelper.TryGetValueFromReader(Of String)(reader, "AuditLogFolder", Nothing)
        _auditLogFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "AuditLogFileName", Nothing)
        _auditLogLevel = DataHelper.TryGetValueFromReader(Of Byte)(reader, "AuditLogLevel", CByte(0))
        _autoStart = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AutoStart", False)
        _delimitedIncludesHeader = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DelimitedIncludesHeader", False)
        _delimitedDelimiter = DataHelper.TryGetValueFromReader(Of String)(reader, "DelimitedDelimiter", Nothing)
        _ediMapping = DataHelper.TryGetValueFromReader(Of Byte)(reader, "EdiMapping", CByte(0))
        _importMapSourceSystemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ImportMapSourceSystemID", Long.MinValue)
        _importEntityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ImportEntityID", Long.MinValue)
        _importMapEntity = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapEntity", False)
        _importMapEmployee = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapEmployee", False)
        _importMapJob = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapJob", False)
        _importMapSalesItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapSalesItem", False)
        _importMapSalesItemGroup = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapSalesItemGroup", False)
        _importMapSalesItemDepartment = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapSalesItemDepartment", False)
        _importMapSalesItemCategory = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapSalesItemCategory", False)
        _importMapItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapItem", False)
        _importMapItemGroup = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapItemGroup", False)
        _importMapItemSubGroup = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImportMapItemSubGroup", False)
        _validationMode = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ValidationMode", False)
        _preprocessWithXSLT = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "PreprocessWithXSLT", False)
        _cSVFileSource = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "CSVFileSource", False)
        _header = DataHelper.TryGetValueFromReader(Of String)(reader, "Header", Nothing)
        ' Closing comes after all thirty lookups, so every field is read before the reader is
        ' released.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds a task from a non-generic IDictionary whose keys are the property names, the same
    ''' names Items uses as keys. Each key is looked up through DataHelper.TryGetValueFromDictionary
    ''' with a typed fallback, and the fields are written directly with no notification.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _taskNameId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TaskNameId", Integer.MinValue)
        ' Strings fall back to String.Empty here, not Nothing as in the reader constructor, so the
        ' same absent value yields different property values depending on where the task was built
        ' from.
        _taskName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TaskName", String.Empty)
        _taskDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TaskDescription", String.Empty)
        _importType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ImportType", CByte(0))
        _importSourceType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ImportSourceType", CByte(0))
        _sourceFolder = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SourceFolder", String.Empty)
        _sourceFileName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SourceFileName", String.Empty)
        _auditLogFolder = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AuditLogFolder", String.Empty)
        _auditLogFileName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AuditLogFileName", String.Empty)
        _auditLogLevel = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "AuditLogLevel", CByte(0))
        _autoStart = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoStart", False)
        _delimitedIncludesHeader = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DelimitedIncludesHeader", False)
        _delimitedDelimiter = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DelimitedDelimiter", String.Empty)
        _ediMapping = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "EdiMapping", CByte(0))
        ' Long ids fall back to Long.MinValue, as in the reader constructor and Empty.
        _importMapSourceSystemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ImportMapSourceSystemID", Long.MinValue)
        _importEntityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ImportEntityID", Long.MinValue)
        _importMapEntity = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapEntity", False)
        _importMapEmployee = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapEmployee", False)
        _importMapJob = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapJob", False)
        _importMapSalesItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapSalesItem", False)
        _importMapSalesItemGroup = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapSalesItemGroup", False)
        _importMapSalesItemDepartment = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapSalesItemDepartment", False)
        _importMapSalesItemCategory = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapSalesItemCategory", False)
        _importMapItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapItem", False)
        _importMapItemGroup = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapItemGroup", False)
        _importMapItemSubGroup = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImportMapItemSubGroup", False)
        _validationMode = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ValidationMode", False)
        _preprocessWithXSLT = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "PreprocessWithXSLT", False)
        _cSVFileSource = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "CSVFileSource", False)
        _header = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Header", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies another task through the public setters rather than the fields. Because the
    ''' properties are Overridable, a derived type's overrides run during this copy. source must not
    ''' be Nothing, since the first line reads source.TaskNameId. Only these thirty values are
    ''' copied; InstanceFilename, InstanceDirectory, InstanceImportStatus and DataImportXSLTList are
    ''' not.
    ''' </summary>
    Public Sub New(ByVal source As DataImportTask)
        ' Each assignment goes through the change check against this new instance's defaults. For
        ' example, copying TaskNameId 42 writes it and calls OnPropertyChanged, while copying 0 is
        ' ignored. A source TaskName of Nothing leaves TaskName as Nothing with no event.
        TaskNameId = source.TaskNameId
        TaskName = source.TaskName
        TaskDescription = source.TaskDescription
        ImportType = source.ImportType
        ImportSourceType = source.ImportSourceType
        SourceFolder = source.SourceFolder
        SourceFileName = source.SourceFileName
        AuditLogFolder = source.AuditLogFolder
        AuditLogFileName = source.AuditLogFileName
        AuditLogLevel = source.AuditLogLevel
        AutoStart = source.AutoStart
        DelimitedIncludesHeader = source.DelimitedIncludesHeader
        DelimitedDelimiter = source.DelimitedDelimiter
        EdiMapping = source.EdiMapping
        ImportMapSourceSystemID = source.ImportMapSourceSystemID
        ImportEntityID = source.ImportEntityID
        ImportMapEntity = source.ImportMapEntity
        ImportMapEmployee = source.ImportMapEmployee
        ImportMapJob = source.ImportMapJob
        ImportMapSalesItem = source.ImportMapSalesItem
        ImportMapSalesItemGroup = source.ImportMapSalesItemGroup
        ImportMapSalesItemDepartment = source.ImportMapSalesItemDepartment
        ImportMapSalesItemCategory = source.ImportMapSalesItemCategory
        ImportMapItem = source.ImportMapItem
        ImportMapItemGroup = source.ImportMapItemGroup
        ImportMapItemSubGroup = source.ImportMapItemSubGroup
        ValidationMode = source.ValidationMode
        PreprocessWithXSLT = source.PreprocessWithXSLT
        CSVFileSource = source.CSVFileSource
        Header = source.Header
    End Sub

#End Region

    ''' <summary>
    ''' XmlIgnore keeps this computed map out of XML serialization. It is rebuilt from the fields,
    ''' so serializing it would only repeat them.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the map only when the cache is Nothing, which is the initial state and the
            ' state every setter leaves after a change. Otherwise the existing map is reused.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                ' Values are added from the fields at build time, with value types boxed, so the
                ' map is a snapshot. Keys match the names used by both constructors and
                ' PropertyInformation. Dictionary.Add throws on a duplicate key, so each name may
                ' appear only once in this list.
                _items.Add("TaskNameId", _taskNameId)
                _items.Add("TaskName", _taskName)
                _items.Add("TaskDescription", _taskDescription)
                _items.Add("ImportType", _importType)
                _items.Add("ImportSourceType", _importSourceType)
                _items.Add("SourceFolder", _sourceFolder)
                _items.Add("SourceFileName", _sourceFileName)
                _items.Add("AuditLogFolder", _auditLogFolder)
                _items.Add("AuditLogFileName", _auditLogFileName)
                _items.Add("AuditLogLevel", _auditLogLevel)
                _items.Add("AutoStart", _autoStart)
                _items.Add("DelimitedIncludesHeader", _delimitedIncludesHeader)
                _items.Add("DelimitedDelimiter", _delimitedDelimiter)
                _items.Add("EdiMapping", _ediMapping)
                _items.Add("ImportMapSourceSystemID", _importMapSourceSystemID)
                _items.Add("ImportEntityID", _importEntityID)
                _items.Add("ImportMapEntity", _importMapEntity)
                _items.Add("ImportMapEmployee", _importMapEmployee)
                _items.Add("ImportMapJob", _importMapJob)
                _items.Add("ImportMapSalesItem", _importMapSalesItem)
                _items.Add("ImportMapSalesItemGroup", _importMapSalesItemGroup)
                _items.Add("ImportMapSalesItemDepartment", _importMapSalesItemDepartment)
                _items.Add("ImportMapSalesItemCategory", _importMapSalesItemCategory)
                _items.Add("ImportMapItem", _importMapItem)
                _items.Add("ImportMapItemGroup", _importMapItemGroup)
                _items.Add("ImportMapItemSubGroup", _importMapItemSubGroup)
                _items.Add("ValidationMode", _validationMode)
                _items.Add("PreprocessWithXSLT", _preprocessWithXSLT)
                _items.Add("CSVFileSource", _cSVFileSource)
                _items.Add("Header", _header)
            End If
            ' Returns the same Dictionary instance until the next setter change. Edits callers
            ' make to it are not written back to the fields, and they are lost when a setter
            ' clears the cache.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base type's Empty so that DataImportTask.Empty is typed as DataImportTask.
    ''' The object is shared, so every caller receives the same instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property [Empty]() As DataImportTask
        Get
            ' Built once on the first read and kept in _empty from then on.
            If _empty Is Nothing Then
                Dim emptyInstance As New DataImportTask()
                With emptyInstance
                    ' Values go through the setters. Those that differ from the parameterless
                    ' defaults, such as Integer.MinValue here and String.Empty for the strings,
                    ' call OnPropertyChanged on the fresh instance before it is stored.
                    .TaskNameId = Integer.MinValue
                    .TaskName = String.Empty
                    .TaskDescription = String.Empty
                    .ImportType = Byte.MinValue
                    .ImportSourceType = Byte.MinValue
                    .SourceFolder = String.Empty
                    .SourceFileName = String.Empty
                    .AuditLogFolder = String.Empty
                    .AuditLogFileName = String.Empty
                    .AuditLogLevel = Byte.MinValue
                    ' Assigning Nothing to a Boolean yields False, which is already the field's
                    ' value, so these flag assignments raise no notification.
                    .AutoStart = Nothing
                    .DelimitedIncludesHeader = Nothing
                    .DelimitedDelimiter = String.Empty
                    .EdiMapping = Byte.MinValue
                    .ImportMapSourceSystemID = Long.MinValue
                    .ImportEntityID = Long.MinValue
                    .ImportMapEntity = Nothing
                    .ImportMapEmployee = Nothing
                    .ImportMapJob = Nothing
                    .ImportMapSalesItem = Nothing
                    .ImportMapSalesItemGroup = Nothing
                    .ImportMapSalesItemDepartment = Nothing
                    .ImportMapSalesItemCategory = Nothing
                    .ImportMapItem = Nothing
                    .ImportMapItemGroup = Nothing
                    .ImportMapItemSubGroup = Nothing
                    .ValidationMode = Nothing
                    .PreprocessWithXSLT = Nothing
                    .CSVFileSource = Nothing
                    .Header = String.Empty
                End With
                ' Stored only after the With block has set every property.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new PropertyInfoCollection on each call by looking up the thirty properties by name
    ''' through reflection, in the same order as Items and the constructors.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim entityType As Type = GetType(DataImportTask)
        ' Type.GetProperty returns Nothing when no public property has the given name. If a
        ' property is renamed without updating its string here, Nothing is added instead of an
        ' error being raised.
        properties.Add(entityType.GetProperty("TaskNameId"))
        properties.Add(entityType.GetProperty("TaskName"))
        properties.Add(entityType.GetProperty("TaskDescription"))
        properties.Add(entityType.GetProperty("ImportType"))
        properties.Add(entityType.GetProperty("ImportSourceType"))
        properties.Add(entityType.GetProperty("SourceFolder"))
        properties.Add(entityType.GetProperty("SourceFileName"))
        properties.Add(entityType.GetProperty("AuditLogFolder"))
        properties.Add(entityType.GetProperty("AuditLogFileName"))
        properties.Add(entityType.GetProperty("AuditLogLevel"))
        properties.Add(entityType.GetProperty("AutoStart"))
        properties.Add(entityType.GetProperty("DelimitedIncludesHeader"))
        properties.Add(entityType.GetProperty("DelimitedDelimiter"))
        properties.Add(entityType.GetProperty("EdiMapping"))
        properties.Add(entityType.GetProperty("ImportMapSourceSystemID"))
        properties.Add(entityType.GetProperty("ImportEntityID"))
        properties.Add(entityType.GetProperty("ImportMapEntity"))
        properties.Add(entityType.GetProperty("ImportMapEmployee"))
        properties.Add(entityType.GetProperty("ImportMapJob"))
        properties.Add(entityType.GetProperty("ImportMapSalesItem"))
        properties.Add(entityType.GetProperty("ImportMapSalesItemGroup"))
        properties.Add(entityType.GetProperty("ImportMapSalesItemDepartment"))
        properties.Add(entityType.GetProperty("ImportMapSalesItemCategory"))
        properties.Add(entityType.GetProperty("ImportMapItem"))
        properties.Add(entityType.GetProperty("ImportMapItemGroup"))
        properties.Add(entityType.GetProperty("ImportMapItemSubGroup"))
        properties.Add(entityType.GetProperty("ValidationMode"))
        properties.Add(entityType.GetProperty("PreprocessWithXSLT"))
        properties.Add(entityType.GetProperty("CSVFileSource"))
        properties.Add(entityType.GetProperty("Header"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns exactly the list from PropertyInformation. Each column the reader constructor reads
    ''' has a property of the same name, so no separate list is built.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
