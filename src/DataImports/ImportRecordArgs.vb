' Carries the settings, counters and result buckets of one record import as a single
' change-notifying entity that callers pass along and update. Each property setter compares the
' old and new values. On a change it stores the value, drops the cached Items snapshot and raises
' PropertyChanged. Items, the dictionary constructor and PropertyInformation all use the same
' sixteen property names as string keys. Instances can be built empty, from explicit values, from
' a name-keyed dictionary, or from another instance. The explicit-value and copy constructors keep
' the collection references they receive, so those collections end up shared rather than
' duplicated.
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain.EntityUtility
Imports RENVATEC.Utilities

Namespace DataImports
''' <summary>
''' The class is marked Serializable, so binary serialization of an instance succeeds only if every
''' field value is itself serializable. That includes the validator, the task controller and the
''' audit objects.
''' </summary>
<Serializable()> _
Public Class ImportRecordArgs
    Inherits EntityBase

#Region " Properties "


    ''' <summary>
    ''' Hidden from the debugger's variable windows so only the property shows; the same attribute
    ''' is on every backing field below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _validationMode As Boolean
    Public Overridable Property ValidationMode() As Boolean
        Get
            Return _validationMode
        End Get
        Set(ByVal value As Boolean)
            ' Value-type properties compare with <>, so assigning the current value does nothing:
            ' the cache is not reset and no PropertyChanged event is raised.
            If _validationMode <> value Then
                _validationMode = value
                ' Every setter clears the cached Items dictionary so the next read of Items
                ' rebuilds it from the current fields. A new property must do the same or Items
                ' will report stale values.
                _items = Nothing
                OnPropertyChanged("ValidationMode")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _validator As IValidator
    Public Overridable Property Validator() As IValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            ' Three-way change test for reference types: there is a change when only one side is
            ' Nothing, or when both are set and Equals reports a difference. OrElse and AndAlso
            ' short-circuit, so Equals is reached only when _validator is set and is never called
            ' on Nothing.
            If (_validator Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _validator.Equals(value)) OrElse (value Is Nothing AndAlso _validator IsNot Nothing) Then
                _validator = value
                _items = Nothing
                OnPropertyChanged("Validator")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _masterAudit As AuditItem
    Public Overridable Property MasterAudit() As AuditItem
        Get
            Return _masterAudit
        End Get
        Set(ByVal value As AuditItem)
            ' Same three-way test; whether two AuditItem objects count as equal depends on that
            ' type's Equals.
            If (_masterAudit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _masterAudit.Equals(value)) OrElse (value Is Nothing AndAlso _masterAudit IsNot Nothing) Then
                _masterAudit = value
                _items = Nothing
                OnPropertyChanged("MasterAudit")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditLog As AuditDataImportList
    Public Overridable Property AuditLog() As AuditDataImportList
        Get
            Return _auditLog
        End Get
        Set(ByVal value As AuditDataImportList)
            If (_auditLog Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _auditLog.Equals(value)) OrElse (value Is Nothing AndAlso _auditLog IsNot Nothing) Then
                _auditLog = value
                _items = Nothing
                OnPropertyChanged("AuditLog")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _processLog As New List(Of String)
    Public Overridable Property ProcessLog() As List(Of String)
        Get
            Return _processLog
        End Get
        Set(ByVal value As List(Of String))
            ' List(Of T) does not override Equals, so this compares identity. Assigning a
            ' different list with identical lines still counts as a change and raises
            ' PropertyChanged.
            If (_processLog Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _processLog.Equals(value)) OrElse (value Is Nothing AndAlso _processLog IsNot Nothing) Then
                _processLog = value
                _items = Nothing
                OnPropertyChanged("ProcessLog")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _logLevel As Byte
    ''' <summary>
    ''' Byte, so the level ranges from 0 to 255.
    ''' </summary>
    Public Overridable Property LogLevel() As Byte
        Get
            Return _logLevel
        End Get
        Set(ByVal value As Byte)
            If _logLevel <> value Then
                _logLevel = value
                _items = Nothing
                OnPropertyChanged("LogLevel")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskController As ITaskController
    Public Overridable Property TaskController() As ITaskController
        Get
            Return _taskController
        End Get
        Set(ByVal value As ITaskController)
            If (_taskController Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _taskController.Equals(value)) OrElse (value Is Nothing AndAlso _taskController IsNot Nothing) Then
                _taskController = value
                _items = Nothing
                OnPropertyChanged("TaskController")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _successCount As Integer = 0
    ''' <summary>
    ''' For example, changing SuccessCount from 3 to 4 clears the cache and raises "SuccessCount";
    ''' assigning 4 again does nothing.
    ''' </summary>
    Public Overridable Property SuccessCount() As Integer
        Get
            Return _successCount
        End Get
        Set(ByVal value As Integer)
            If _successCount <> value Then
                _successCount = value
                _items = Nothing
                OnPropertyChanged("SuccessCount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _recordCount As Integer = 0
    Public Overridable Property RecordCount() As Integer
        Get
            Return _recordCount
        End Get
        Set(ByVal value As Integer)
            If _recordCount <> value Then
                _recordCount = value
                _items = Nothing
                OnPropertyChanged("RecordCount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importReference As String
    Public Overridable Property ImportReference() As String
        Get
            Return _importReference
        End Get
        Set(ByVal value As String)
            ' String.Equals is ordinal and case-sensitive, so changing "abc" to "ABC" counts as a
            ' change.
            If (_importReference Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _importReference.Equals(value)) OrElse (value Is Nothing AndAlso _importReference IsNot Nothing) Then
                _importReference = value
                _items = Nothing
                OnPropertyChanged("ImportReference")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importRecordList As New List(Of IImportable)
    Public Overridable Property ImportRecordList() As List(Of IImportable)
        Get
            Return _importRecordList
        End Get
        Set(ByVal value As List(Of IImportable))
            If (_importRecordList Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _importRecordList.Equals(value)) OrElse (value Is Nothing AndAlso _importRecordList IsNot Nothing) Then
                _importRecordList = value
                _items = Nothing
                OnPropertyChanged("ImportRecordList")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The five result dictionaries map a Long? key to a list of records. Dictionary rejects a key
    ''' that has no value, so each entry needs an actual number.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _successImportRecordDict As New Dictionary(Of Long?, List(Of IImportable))
    Public Overridable Property SuccessImportRecordDict() As Dictionary(Of Long?, List(Of IImportable))
        Get
            Return _successImportRecordDict
        End Get
        Set(ByVal value As Dictionary(Of Long?, List(Of IImportable)))
            If (_successImportRecordDict Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _successImportRecordDict.Equals(value)) OrElse (value Is Nothing AndAlso _successImportRecordDict IsNot Nothing) Then
                _successImportRecordDict = value
                _items = Nothing
                OnPropertyChanged("SuccessImportRecordDict")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _failedImportRecordDict As New Dictionary(Of Long?, List(Of IImportable))
    Public Overridable Property FailedImportRecordDict() As Dictionary(Of Long?, List(Of IImportable))
        Get
            Return _failedImportRecordDict
        End Get
        Set(ByVal value As Dictionary(Of Long?, List(Of IImportable)))
            If (_failedImportRecordDict Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _failedImportRecordDict.Equals(value)) OrElse (value Is Nothing AndAlso _failedImportRecordDict IsNot Nothing) Then
                _failedImportRecordDict = value
                _items = Nothing
                OnPropertyChanged("FailedImportRecordDict")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _warningImportRecordDict As New Dictionary(Of Long?, List(Of IImportable))
    Public Overridable Property WarningImportRecordDict() As Dictionary(Of Long?, List(Of IImportable))
        Get
            Return _warningImportRecordDict
        End Get
        Set(ByVal value As Dictionary(Of Long?, List(Of IImportable)))
            If (_warningImportRecordDict Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _warningImportRecordDict.Equals(value)) OrElse (value Is Nothing AndAlso _warningImportRecordDict IsNot Nothing) Then
                _warningImportRecordDict = value
                _items = Nothing
                OnPropertyChanged("WarningImportRecordDict")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _insertedImportRecordDict As New Dictionary(Of Long?, List(Of IImportable))
    Public Overridable Property InsertedImportRecordDict() As Dictionary(Of Long?, List(Of IImportable))
        Get
            Return _insertedImportRecordDict
        End Get
        Set(ByVal value As Dictionary(Of Long?, List(Of IImportable)))
            If (_insertedImportRecordDict Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _insertedImportRecordDict.Equals(value)) OrElse (value Is Nothing AndAlso _insertedImportRecordDict IsNot Nothing) Then
                _insertedImportRecordDict = value
                _items = Nothing
                OnPropertyChanged("InsertedImportRecordDict")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updatedImportRecordDict As New Dictionary(Of Long?, List(Of IImportable))
    Public Overridable Property UpdatedImportRecordDict() As Dictionary(Of Long?, List(Of IImportable))
        Get
            Return _updatedImportRecordDict
        End Get
        Set(ByVal value As Dictionary(Of Long?, List(Of IImportable)))
            If (_updatedImportRecordDict Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _updatedImportRecordDict.Equals(value)) OrElse (value Is Nothing AndAlso _updatedImportRecordDict IsNot Nothing) Then
                _updatedImportRecordDict = value
                _items = Nothing
                OnPropertyChanged("UpdatedImportRecordDict")
            End If
        End Set
    End Property


#End Region

#Region " Constructors "



    ''' <summary>
    ''' Field initializers give this instance empty ProcessLog and ImportRecordList collections and
    ''' five empty dictionaries. ImportReference stays Nothing, the counts and LogLevel are 0, and
    ''' ValidationMode is False.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns fields directly, bypassing the setters, so no change check or PropertyChanged event
    ''' occurs. The arguments are stored as given: the caller and this instance share the same
    ''' collections, and a Nothing argument replaces the initialized empty collection.
    ''' </summary>
    Public Sub New(ByVal validationMode As Boolean, ByVal validator As IValidator, ByVal masterAudit As AuditItem, ByVal auditLog As AuditDataImportList, ByVal processLog As System.Collections.Generic.List(Of System.String), ByVal logLevel As System.Byte, ByVal taskController As ITaskController, ByVal successCount As System.Int32, ByVal recordCount As System.Int32, ByVal importReference As System.String, ByVal importRecordList As System.Collections.Generic.List(Of IImportable), ByVal successImportRecordDict As System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)), ByVal failedImportRecordDict As System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)), ByVal warningImportRecordDict As System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)), ByVal insertedImportRecordDict As System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)), ByVal updatedImportRecordDict As System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))
        _validationMode = validationMode
        _validator = validator
        _masterAudit = masterAudit
        _auditLog = auditLog
        _processLog = processLog
        _logLevel = logLevel
        _taskController = taskController
        _successCount = successCount
        _recordCount = recordCount
        _importReference = importReference
        _importRecordList = importRecordList
        _successImportRecordDict = successImportRecordDict
        _failedImportRecordDict = failedImportRecordDict
        _warningImportRecordDict = warningImportRecordDict
        _insertedImportRecordDict = insertedImportRecordDict
        _updatedImportRecordDict = updatedImportRecordDict

    End Sub

    ''' <summary>
    ''' Each field is looked up under its property name, with the third argument passed as the
    ''' fallback. ImportReference falls back to String.Empty here, unlike the parameterless
    ''' constructor, which leaves it Nothing. The Nothing fallback for LogLevel becomes Byte 0.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)

        _validationMode = TryGetValueFromDictionary(Of System.Boolean)(dictionary, "ValidationMode", False)
        _validator = TryGetValueFromDictionary(Of IValidator)(dictionary, "Validator", Nothing)
        _masterAudit = TryGetValueFromDictionary(Of AuditItem)(dictionary, "MasterAudit", Nothing)
        _auditLog = TryGetValueFromDictionary(Of AuditDataImportList)(dictionary, "AuditLog", Nothing)
        _processLog = TryGetValueFromDictionary(Of System.Collections.Generic.List(Of System.String))(dictionary, "ProcessLog", New System.Collections.Generic.List(Of System.String))
        _logLevel = TryGetValueFromDictionary(Of System.Byte)(dictionary, "LogLevel", Nothing)
        _taskController = TryGetValueFromDictionary(Of ITaskController)(dictionary, "TaskController", Nothing)
        _successCount = TryGetValueFromDictionary(Of System.Int32)(dictionary, "SuccessCount", 0)
        _recordCount = TryGetValueFromDictionary(Of System.Int32)(dictionary, "RecordCount", 0)
        _importReference = TryGetValueFromDictionary(Of System.String)(dictionary, "ImportReference", String.Empty)
        _importRecordList = TryGetValueFromDictionary(Of System.Collections.Generic.List(Of IImportable))(dictionary, "ImportRecordList", New System.Collections.Generic.List(Of IImportable))
        _successImportRecordDict = TryGetValueFromDictionary(Of System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))(dictionary, "SuccessImportRecordDict", New System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))
        _failedImportRecordDict = TryGetValueFromDictionary(Of System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))(dictionary, "FailedImportRecordDict", New System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))
        _warningImportRecordDict = TryGetValueFromDictionary(Of System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))(dictionary, "WarningImportRecordDict", New System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))
        _insertedImportRecordDict = TryGetValueFromDictionary(Of System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))(dictionary, "InsertedImportRecordDict", New System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))
        _updatedImportRecordDict = TryGetValueFromDictionary(Of System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))(dictionary, "UpdatedImportRecordDict", New System.Collections.Generic.Dictionary(Of System.Nullable(Of System.Int64), System.Collections.Generic.List(Of IImportable)))

    End Sub

    ''' <summary>
    ''' Copies through the property setters. The new instance starts with its own empty collections,
    ''' so each collection setter sees a different reference and adopts the source's. The copy
    ''' therefore shares ProcessLog, ImportRecordList and all five dictionaries with the source, and
    ''' items added through one appear in the other. Values that differ from the defaults raise
    ''' PropertyChanged.
    ''' </summary>
    Public Sub New(ByVal source As ImportRecordArgs)

        Me.ValidationMode = source.ValidationMode
        Me.Validator = source.Validator
        Me.MasterAudit = source.MasterAudit
        Me.AuditLog = source.AuditLog
        Me.ProcessLog = source.ProcessLog
        Me.LogLevel = source.LogLevel
        Me.TaskController = source.TaskController
        Me.SuccessCount = source.SuccessCount
        Me.RecordCount = source.RecordCount
        Me.ImportReference = source.ImportReference
        Me.ImportRecordList = source.ImportRecordList
        Me.SuccessImportRecordDict = source.SuccessImportRecordDict
        Me.FailedImportRecordDict = source.FailedImportRecordDict
        Me.WarningImportRecordDict = source.WarningImportRecordDict
        Me.InsertedImportRecordDict = source.InsertedImportRecordDict
        Me.UpdatedImportRecordDict = source.UpdatedImportRecordDict

    End Sub


#End Region

#Region " Methods "

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily in a fixed order on first read after a reset. Boolean, Byte and Integer
            ' fields are boxed at build time. Collections and objects are stored by reference, so
            ' changes to their contents show without a rebuild. XmlIgnore keeps this derived view
            ' out of XML serialization.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ValidationMode", _validationMode)
                _items.Add("Validator", _validator)
                _items.Add("MasterAudit", _masterAudit)
                _items.Add("AuditLog", _auditLog)
                _items.Add("ProcessLog", _processLog)
                _items.Add("LogLevel", _logLevel)
                _items.Add("TaskController", _taskController)
                _items.Add("SuccessCount", _successCount)
                _items.Add("RecordCount", _recordCount)
                _items.Add("ImportReference", _importReference)
                _items.Add("ImportRecordList", _importRecordList)
                _items.Add("SuccessImportRecordDict", _successImportRecordDict)
                _items.Add("FailedImportRecordDict", _failedImportRecordDict)
                _items.Add("WarningImportRecordDict", _warningImportRecordDict)
                _items.Add("InsertedImportRecordDict", _insertedImportRecordDict)
                _items.Add("UpdatedImportRecordDict", _updatedImportRecordDict)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ImportRecordArgs
    ''' <summary>
    ''' Created on first access and cached in a shared field. Every later caller receives the same
    ''' instance, so any change made through it is seen by every other user of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ImportRecordArgs
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ImportRecordArgs
                With emptyInstance
                    ' Assigning Nothing to the Boolean, Byte and Integer properties yields False
                    ' or 0, which equals their defaults, so those setters do nothing. The
                    ' collections are replaced with fresh empty ones, and ImportReference becomes
                    ' String.Empty instead of Nothing.
                    .ValidationMode = Nothing
                    .Validator = Nothing
                    .MasterAudit = Nothing
                    .AuditLog = Nothing
                    .ProcessLog = New List(Of String)
                    .LogLevel = Nothing
                    .TaskController = Nothing
                    .SuccessCount = Nothing
                    .RecordCount = Nothing
                    .ImportReference = String.Empty
                    .ImportRecordList = New List(Of IImportable)
                    .SuccessImportRecordDict = New Dictionary(Of Long?, List(Of IImportable))
                    .FailedImportRecordDict = New Dictionary(Of Long?, List(Of IImportable))
                    .WarningImportRecordDict = New Dictionary(Of Long?, List(Of IImportable))
                    .InsertedImportRecordDict = New Dictionary(Of Long?, List(Of IImportable))
                    .UpdatedImportRecordDict = New Dictionary(Of Long?, List(Of IImportable))
                End With
                ' Stored only after every property has been set, so a reader on the same thread
                ' never sees a half-filled instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up each property by its name through reflection and returns a new collection on every
    ''' call. GetProperty returns Nothing for an unknown name, and that Nothing is added as is.
    ''' Renaming a property therefore means updating this string, the Items key and the dictionary
    ''' constructor key together.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyCol As New PropertyInfoCollection
        With GetType(ImportRecordArgs)
            propertyCol.Add(.GetProperty("ValidationMode"))
            propertyCol.Add(.GetProperty("Validator"))
            propertyCol.Add(.GetProperty("MasterAudit"))
            propertyCol.Add(.GetProperty("AuditLog"))
            propertyCol.Add(.GetProperty("ProcessLog"))
            propertyCol.Add(.GetProperty("LogLevel"))
            propertyCol.Add(.GetProperty("TaskController"))
            propertyCol.Add(.GetProperty("SuccessCount"))
            propertyCol.Add(.GetProperty("RecordCount"))
            propertyCol.Add(.GetProperty("ImportReference"))
            propertyCol.Add(.GetProperty("ImportRecordList"))
            propertyCol.Add(.GetProperty("SuccessImportRecordDict"))
            propertyCol.Add(.GetProperty("FailedImportRecordDict"))
            propertyCol.Add(.GetProperty("WarningImportRecordDict"))
            propertyCol.Add(.GetProperty("InsertedImportRecordDict"))
            propertyCol.Add(.GetProperty("UpdatedImportRecordDict"))
        End With
        Return propertyCol
    End Function
    ''' <summary>
    ''' Returns the same sixteen properties, in the same order, as a freshly built collection.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
End Namespace
