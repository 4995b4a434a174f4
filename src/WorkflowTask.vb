' Represents a workflow task record as an entity with twenty-two values, plus a list type that
' builds many such entities from one data reader. An instance can be filled from the current row
' of an IDataReader, from an IDictionary, or from explicit arguments. Every property setter stores
' the value, discards the cached Items dictionary and raises OnPropertyChanged, but only when the
' value really changes. Items lazily rebuilds a name-to-value snapshot of the fields, and
' PropertyInformation lists the same properties in the same order through reflection.
' WorkflowTaskList reads rows until the reader runs out, creating each task without letting it
' close the shared reader, and can expose itself as a reader through ReaderPropertyInformation.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports Brinofen.Common.Exceptions
Imports Brinofen.Common.Domain.WorkflowExtensions
Imports System.Reflection
Imports Brinofen.Common.Security
Imports RENVATEC.Utilities
Imports System.Collections.Generic


''' <summary>
''' Serializable entity whose property names double as the string keys used by the reader
''' constructor, the dictionary constructor, Items and PropertyInformation. Renaming a property
''' therefore means updating the matching literal in all four places.
''' </summary>
<Serializable()> _
Public Class WorkflowTask
	Inherits EntityBase

#Region " Fields "

	''' <summary>
	''' Backing fields for the twenty-two properties; DebuggerBrowsable hides them from debugger
	''' windows so only the properties show. The reader, dictionary and Empty paths use
	''' Long.MinValue, not zero, as the unset value for the Long IDs.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _roleID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actionLink As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _notificationID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskParentID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _repeatEnabled As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rollbackDisabled As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _confirmComplete As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allowReadOnlyAccess As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _contextCompleteOverridesConfirmationQuery As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _scheduleID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _notCompleteMessage As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _toolTip As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isHolder As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startTime As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endTime As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _runOnce As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _disableClickAfterComplete As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _newBrowserWindow As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportInDashboard As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoRollback As Boolean
	''' <summary>
	''' Backing store for the shared Empty instance; it stays Nothing until Empty is first read.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As WorkflowTask
	''' <summary>
	''' Cached result of Items. Nothing means the cache must be rebuilt, and every setter below
	''' resets it to Nothing when its value changes.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

#End Region

#Region " Properties "

	Public Overridable Property TaskID As Long
		Get
			Return _taskID
		End Get
		Set(ByVal value As Long)
			' Long is a value type, so CObj boxes it and the Is Nothing tests can never be true;
			' the condition reduces to Not _taskID.Equals(value). For example, setting 5 when the
			' field already holds 5 does nothing, while setting 6 updates the field, clears _items
			' and raises the notification. The same reduction applies to every Long and Boolean
			' setter below.
			If (CObj(_taskID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _taskID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taskID) IsNot Nothing)) Then
				_taskID = value
				_items = Nothing
				OnPropertyChanged("TaskID")
			End If
		End Set
	End Property

	Public Overridable Property Description As String
		Get
			Return _description
		End Get
		Set(ByVal value As String)
			' For strings the three branches handle null without calling Equals on a null field.
			' Nothing to "A" takes the first branch, and OrElse stops before _description.Equals
			' runs; "A" to "B" takes the second; "A" to Nothing takes the third. Nothing to
			' Nothing matches none, so no notification is raised. String.Equals is ordinal and
			' case-sensitive, so "a" to "A" counts as a change.
			If (_description Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing)) Then
				_description = value
				' The cache is cleared before the notification, so a handler that reads Items
				' rebuilds it and sees the new value.
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
	End Property

	Public Overridable Property RoleID As Long
		Get
			Return _roleID
		End Get
		Set(ByVal value As Long)
			If (CObj(_roleID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _roleID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_roleID) IsNot Nothing)) Then
				_roleID = value
				_items = Nothing
				OnPropertyChanged("RoleID")
			End If
		End Set
	End Property

	Public Overridable Property ActionLink As String
		Get
			Return _actionLink
		End Get
		Set(ByVal value As String)
			If (_actionLink Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _actionLink.Equals(value)) OrElse (value Is Nothing AndAlso _actionLink IsNot Nothing)) Then
				_actionLink = value
				_items = Nothing
				OnPropertyChanged("ActionLink")
			End If
		End Set
	End Property

	Public Overridable Property NotificationID As Long
		Get
			Return _notificationID
		End Get
		Set(ByVal value As Long)
			If (CObj(_notificationID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _notificationID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_notificationID) IsNot Nothing)) Then
				_notificationID = value
				_items = Nothing
				OnPropertyChanged("NotificationID")
			End If
		End Set
	End Property

	Public Overridable Property TaskParentID As Long
		Get
			Return _taskParentID
		End Get
		Set(ByVal value As Long)
			If (CObj(_taskParentID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _taskParentID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taskParentID) IsNot Nothing)) Then
				_taskParentID = value
				_items = Nothing
				OnPropertyChanged("TaskParentID")
			End If
		End Set
	End Property

	Public Overridable Property RepeatEnabled As Boolean
		Get
			Return _repeatEnabled
		End Get
		Set(ByVal value As Boolean)
			' For Boolean the guard is just a comparison with the current value, so assigning
			' False to a fresh instance raises nothing, because the field already starts as False.
			If (CObj(_repeatEnabled) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _repeatEnabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_repeatEnabled) IsNot Nothing)) Then
				_repeatEnabled = value
				_items = Nothing
				OnPropertyChanged("RepeatEnabled")
			End If
		End Set
	End Property

	Public Overridable Property RollbackDisabled As Boolean
		Get
			Return _rollbackDisabled
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_rollbackDisabled) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _rollbackDisabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_rollbackDisabled) IsNot Nothing)) Then
				_rollbackDisabled = value
				_items = Nothing
				OnPropertyChanged("RollbackDisabled")
			End If
		End Set
	End Property

	Public Overridable Property ConfirmComplete As Boolean
		Get
			Return _confirmComplete
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_confirmComplete) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _confirmComplete.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_confirmComplete) IsNot Nothing)) Then
				_confirmComplete = value
				_items = Nothing
				OnPropertyChanged("ConfirmComplete")
			End If
		End Set
	End Property

	Public Overridable Property AllowReadOnlyAccess As Boolean
		Get
			Return _allowReadOnlyAccess
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_allowReadOnlyAccess) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _allowReadOnlyAccess.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_allowReadOnlyAccess) IsNot Nothing)) Then
				_allowReadOnlyAccess = value
				_items = Nothing
				OnPropertyChanged("AllowReadOnlyAccess")
			End If
		End Set
	End Property

	Public Overridable Property ContextCompleteOverridesConfirmationQuery As Boolean
		Get
			Return _contextCompleteOverridesConfirmationQuery
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_contextCompleteOverridesConfirmationQuery) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _contextCompleteOverridesConfirmationQuery.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_contextCompleteOverridesConfirmationQuery) IsNot Nothing)) Then
				_contextCompleteOverridesConfirmationQuery = value
				_items = Nothing
				OnPropertyChanged("ContextCompleteOverridesConfirmationQuery")
			End If
		End Set
	End Property

	Public Overridable Property ScheduleID As Long
		Get
			Return _scheduleID
		End Get
		Set(ByVal value As Long)
			If (CObj(_scheduleID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _scheduleID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_scheduleID) IsNot Nothing)) Then
				_scheduleID = value
				_items = Nothing
				OnPropertyChanged("ScheduleID")
			End If
		End Set
	End Property

	Public Overridable Property NotCompleteMessage As String
		Get
			Return _notCompleteMessage
		End Get
		Set(ByVal value As String)
			If (_notCompleteMessage Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _notCompleteMessage.Equals(value)) OrElse (value Is Nothing AndAlso _notCompleteMessage IsNot Nothing)) Then
				_notCompleteMessage = value
				_items = Nothing
				OnPropertyChanged("NotCompleteMessage")
			End If
		End Set
	End Property

	Public Overridable Property ToolTip As String
		Get
			Return _toolTip
		End Get
		Set(ByVal value As String)
			If (_toolTip Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _toolTip.Equals(value)) OrElse (value Is Nothing AndAlso _toolTip IsNot Nothing)) Then
				_toolTip = value
				_items = Nothing
				OnPropertyChanged("ToolTip")
			End If
		End Set
	End Property

	Public Overridable Property IsHolder As Boolean
		Get
			Return _isHolder
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_isHolder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _isHolder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isHolder) IsNot Nothing)) Then
				_isHolder = value
				_items = Nothing
				OnPropertyChanged("IsHolder")
			End If
		End Set
	End Property

	Public Overridable Property StartTime As String
		Get
			Return _startTime
		End Get
		Set(ByVal value As String)
			' StartTime and EndTime are plain strings. No parsing or format check happens here, so
			' any text is accepted and compared ordinally.
			If (_startTime Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _startTime.Equals(value)) OrElse (value Is Nothing AndAlso _startTime IsNot Nothing)) Then
				_startTime = value
				_items = Nothing
				OnPropertyChanged("StartTime")
			End If
		End Set
	End Property

	Public Overridable Property EndTime As String
		Get
			Return _endTime
		End Get
		Set(ByVal value As String)
			If (_endTime Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _endTime.Equals(value)) OrElse (value Is Nothing AndAlso _endTime IsNot Nothing)) Then
				_endTime = value
				_items = Nothing
				OnPropertyChanged("EndTime")
			End If
		End Set
	End Property

	Public Overridable Property RunOnce As Boolean
		Get
			Return _runOnce
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_runOnce) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _runOnce.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_runOnce) IsNot Nothing)) Then
				_runOnce = value
				_items = Nothing
				OnPropertyChanged("RunOnce")
			End If
		End Set
	End Property

	Public Overridable Property DisableClickAfterComplete As Boolean
		Get
			Return _disableClickAfterComplete
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_disableClickAfterComplete) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _disableClickAfterComplete.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_disableClickAfterComplete) IsNot Nothing)) Then
				_disableClickAfterComplete = value
				_items = Nothing
				OnPropertyChanged("DisableClickAfterComplete")
			End If
		End Set
	End Property

	Public Overridable Property NewBrowserWindow As Boolean
		Get
			Return _newBrowserWindow
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_newBrowserWindow) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _newBrowserWindow.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_newBrowserWindow) IsNot Nothing)) Then
				_newBrowserWindow = value
				_items = Nothing
				OnPropertyChanged("NewBrowserWindow")
			End If
		End Set
	End Property

	Public Overridable Property ReportInDashboard As Boolean
		Get
			Return _reportInDashboard
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_reportInDashboard) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _reportInDashboard.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reportInDashboard) IsNot Nothing)) Then
				_reportInDashboard = value
				_items = Nothing
				OnPropertyChanged("ReportInDashboard")
			End If
		End Set
	End Property

	Public Overridable Property AutoRollback As Boolean
		Get
			Return _autoRollback
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_autoRollback) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _autoRollback.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_autoRollback) IsNot Nothing)) Then
				_autoRollback = value
				_items = Nothing
				OnPropertyChanged("AutoRollback")
			End If
		End Set
	End Property

#End Region

#Region " ctor "

	''' <summary>
	''' Leaves every Long at 0 and every String at Nothing. Empty differs from this, using
	''' Long.MinValue and String.Empty instead.
	''' </summary>
	Public Sub New()
		'Default ctor needed for XML serialization
	End Sub

	''' <summary>
	''' Assigns the fields directly instead of going through the properties, so no change
	''' notification is raised. _items is still Nothing and gets built on the first read of Items.
	''' </summary>
	Public Sub New(ByVal taskID As Long, ByVal description As String, ByVal roleID As Long, ByVal actionLink As String, ByVal notificationID As Long, ByVal taskParentID As Long, ByVal repeatEnabled As Boolean, ByVal rollbackDisabled As Boolean, ByVal confirmComplete As Boolean, ByVal allowReadOnlyAccess As Boolean, ByVal contextCompleteOverridesConfirmationQuery As Boolean, ByVal scheduleID As Long, ByVal notCompleteMessage As String, ByVal toolTip As String, ByVal isHolder As Boolean, ByVal startTime As String, ByVal endTime As String, ByVal runOnce As Boolean, ByVal disableClickAfterComplete As Boolean, ByVal newBrowserWindow As Boolean, ByVal reportInDashboard As Boolean, ByVal autoRollback As Boolean)
		_taskID = taskID
		_description = description
		_roleID = roleID
		_actionLink = actionLink
		_notificationID = notificationID
		_taskParentID = taskParentID
		_repeatEnabled = repeatEnabled
		_rollbackDisabled = rollbackDisabled
		_confirmComplete = confirmComplete
		_allowReadOnlyAccess = allowReadOnlyAccess
		_contextCompleteOverridesConfirmationQuery = contextCompleteOverridesConfirmationQuery
		_scheduleID = scheduleID
		_notCompleteMessage = notCompleteMessage
		_toolTip = toolTip
		_isHolder = isHolder
		_startTime = startTime
		_endTime = endTime
		_runOnce = runOnce
		_disableClickAfterComplete = disableClickAfterComplete
		_newBrowserWindow = newBrowserWindow
		_reportInDashboard = reportInDashboard
		_autoRollback = autoRollback
	End Sub

	''' <summary>
	''' Passes True, so the reader is closed as soon as this one row has been taken. Use the
	''' two-argument form when more rows must follow, as WorkflowTaskList does.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Takes values from the reader's current row and never calls Read itself, so the caller must
	''' already have positioned the reader on a row.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
		' Each column is requested by its property name, with Long.MinValue passed as the fallback
		' for IDs, Nothing for strings and False for flags.
		_taskID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TaskID", Long.MinValue)
		_description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
		_roleID = DataHelper.TryGetValueFromReader(Of Long)(reader, "RoleID", Long.MinValue)
		_actionLink = DataHelper.TryGetValueFromReader(Of String)(reader, "ActionLink", Nothing)
		_notificationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "NotificationID", Long.MinValue)
		_taskParentID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TaskParentID", Long.MinValue)
		_repeatEnabled = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "RepeatEnabled", False)
		_rollbackDisabled = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "RollbackDisabled", False)
		_confirmComplete = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ConfirmComplete", False)
		_allowReadOnlyAccess = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AllowReadOnlyAccess", False)
		_contextCompleteOverridesConfirmationQuery = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ContextCompleteOverridesConfirmationQuery", False)
		_scheduleID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ScheduleID", Long.MinValue)
		_notCompleteMessage = DataHelper.TryGetValueFromReader(Of String)(reader, "NotCompleteMessage", Nothing)
		_toolTip = DataHelper.TryGetValueFromReader(Of String)(reader, "ToolTip", Nothing)
		_isHolder = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsHolder", False)
		_startTime = DataHelper.TryGetValueFromReader(Of String)(reader, "StartTime", Nothing)
		_endTime = DataHelper.TryGetValueFromReader(Of String)(reader, "EndTime", Nothing)
		_runOnce = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "RunOnce", False)
		_disableClickAfterComplete = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DisableClickAfterComplete", False)
		_newBrowserWindow = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "NewBrowserWindow", False)
		_reportInDashboard = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ReportInDashboard", False)
		_autoRollback = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AutoRollback", False)

		' Closing happens only after all twenty-two values are taken. If any lookup above throws,
		' this line is never reached and the reader stays open.
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Passes String.Empty, not Nothing, as the fallback for strings. The same absent value can
	''' therefore become "" here but Nothing from the reader constructor, and code that tests these
	''' strings with Is Nothing treats the two sources differently.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_taskID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TaskID", Long.MinValue)
		_description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		_roleID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "RoleID", Long.MinValue)
		_actionLink = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ActionLink", String.Empty)
		_notificationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NotificationID", Long.MinValue)
		_taskParentID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TaskParentID", Long.MinValue)
		_repeatEnabled = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RepeatEnabled", False)
		_rollbackDisabled = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RollbackDisabled", False)
		_confirmComplete = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ConfirmComplete", False)
		_allowReadOnlyAccess = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AllowReadOnlyAccess", False)
		_contextCompleteOverridesConfirmationQuery = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ContextCompleteOverridesConfirmationQuery", False)
		_scheduleID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ScheduleID", Long.MinValue)
		_notCompleteMessage = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotCompleteMessage", String.Empty)
		_toolTip = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ToolTip", String.Empty)
		_isHolder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsHolder", False)
		_startTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StartTime", String.Empty)
		_endTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EndTime", String.Empty)
		_runOnce = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RunOnce", False)
		_disableClickAfterComplete = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DisableClickAfterComplete", False)
		_newBrowserWindow = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "NewBrowserWindow", False)
		_reportInDashboard = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ReportInDashboard", False)
		_autoRollback = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoRollback", False)
	End Sub

#End Region

#Region " Methods "

	''' <summary>
	''' XmlIgnore keeps this derived dictionary out of XML serialization, since its contents only
	''' mirror the properties.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' The dictionary is built lazily and reused until a setter clears it. Its values are
			' boxed copies taken at build time. For example, after TaskID changes from 5 to 6, the
			' next read builds a new dictionary holding 6, while a reference kept to the old
			' dictionary still holds 5. Changes made to the returned dictionary never flow back
			' into the fields.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				' Keys and their order match PropertyInformation. Dictionary.Add throws on a
				' duplicate key, so each name must appear only once.
				_items.Add("TaskID", _taskID)
				_items.Add("Description", _description)
				_items.Add("RoleID", _roleID)
				_items.Add("ActionLink", _actionLink)
				_items.Add("NotificationID", _notificationID)
				_items.Add("TaskParentID", _taskParentID)
				_items.Add("RepeatEnabled", _repeatEnabled)
				_items.Add("RollbackDisabled", _rollbackDisabled)
				_items.Add("ConfirmComplete", _confirmComplete)
				_items.Add("AllowReadOnlyAccess", _allowReadOnlyAccess)
				_items.Add("ContextCompleteOverridesConfirmationQuery", _contextCompleteOverridesConfirmationQuery)
				_items.Add("ScheduleID", _scheduleID)
				_items.Add("NotCompleteMessage", _notCompleteMessage)
				_items.Add("ToolTip", _toolTip)
				_items.Add("IsHolder", _isHolder)
				_items.Add("StartTime", _startTime)
				_items.Add("EndTime", _endTime)
				_items.Add("RunOnce", _runOnce)
				_items.Add("DisableClickAfterComplete", _disableClickAfterComplete)
				_items.Add("NewBrowserWindow", _newBrowserWindow)
				_items.Add("ReportInDashboard", _reportInDashboard)
				_items.Add("AutoRollback", _autoRollback)
			End If
			Return _items
		End Get
	End Property

	Public Shared ReadOnly Property Empty() As WorkflowTask
		Get
			' Created on first access and then shared, so every later call returns the same
			' instance. Setting a property on that instance changes what every later caller of
			' Empty sees.
			If _empty Is Nothing Then
				Dim emptyInstance As New WorkflowTask
				With emptyInstance
					' These assignments go through the setters, so each one that differs from the
					' field's current value raises OnPropertyChanged on the new instance. The
					' Long.MinValue IDs and String.Empty texts differ from the parameterless
					' constructor's 0 and Nothing and do raise it. The False flags match the
					' starting values and raise nothing.
					.TaskID = Long.MinValue
					.Description = String.Empty
					.RoleID = Long.MinValue
					.ActionLink = String.Empty
					.NotificationID = Long.MinValue
					.TaskParentID = Long.MinValue
					.RepeatEnabled = False
					.RollbackDisabled = False
					.ConfirmComplete = False
					.AllowReadOnlyAccess = False
					.ContextCompleteOverridesConfirmationQuery = False
					.ScheduleID = Long.MinValue
					.NotCompleteMessage = String.Empty
					.ToolTip = String.Empty
					.IsHolder = False
					.StartTime = String.Empty
					.EndTime = String.Empty
					.RunOnce = False
					.DisableClickAfterComplete = False
					.NewBrowserWindow = False
					.ReportInDashboard = False
					.AutoRollback = False
				End With
				' Stored only after every value has been set, so a caller never receives an
				' instance whose values are only partly set.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

	''' <summary>
	''' Builds a new collection on every call, looking up each public property by name through
	''' reflection. Type.GetProperty returns Nothing for a name that matches no public property, so
	''' a renamed property must also be renamed here, or that entry becomes Nothing.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim properties As New PropertyInfoCollection
		Dim t As Type = GetType(WorkflowTask)
		properties.Add(t.GetProperty("TaskID"))
		properties.Add(t.GetProperty("Description"))
		properties.Add(t.GetProperty("RoleID"))
		properties.Add(t.GetProperty("ActionLink"))
		properties.Add(t.GetProperty("NotificationID"))
		properties.Add(t.GetProperty("TaskParentID"))
		properties.Add(t.GetProperty("RepeatEnabled"))
		properties.Add(t.GetProperty("RollbackDisabled"))
		properties.Add(t.GetProperty("ConfirmComplete"))
		properties.Add(t.GetProperty("AllowReadOnlyAccess"))
		properties.Add(t.GetProperty("ContextCompleteOverridesConfirmationQuery"))
		properties.Add(t.GetProperty("ScheduleID"))
		properties.Add(t.GetProperty("NotCompleteMessage"))
		properties.Add(t.GetProperty("ToolTip"))
		properties.Add(t.GetProperty("IsHolder"))
		properties.Add(t.GetProperty("StartTime"))
		properties.Add(t.GetProperty("EndTime"))
		properties.Add(t.GetProperty("RunOnce"))
		properties.Add(t.GetProperty("DisableClickAfterComplete"))
		properties.Add(t.GetProperty("NewBrowserWindow"))
		properties.Add(t.GetProperty("ReportInDashboard"))
		properties.Add(t.GetProperty("AutoRollback"))
		Return properties
	End Function

	''' <summary>
	''' Returns the full PropertyInformation list unchanged. CreateReader passes this list to the
	''' reader it builds, so the reader view and the entity share the same properties in the same
	''' order.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

End Class

''' <summary>
''' Generic collection of WorkflowTask objects.  Inherits from Generic List of 
''' objects.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class WorkflowTaskList
	Inherits List(Of WorkflowTask)

#Region " Methods "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Copies the given elements into the new list. The task objects themselves are shared, not
	''' cloned.
	''' </summary>
	Public Sub New(ByVal collection As IEnumerable(Of WorkflowTask))
		MyBase.New(collection)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		' Passes True, so the reader is closed once every row has been consumed.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Tasks are added in the order the reader returns its rows. An empty result leaves the list
	''' empty.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read
				' Passes False so that the task does not close the reader after its own row.
				' Closing there would leave the reader closed before the next Read.
				Me.Add(New WorkflowTask(reader, False))
			End While
		Finally
			' This block runs even when a row fails to load. The IsClosed check prevents a second
			' Close. When closeAfterRead is False, the reader stays open and the caller must close
			' it.
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub

	''' <summary>
	''' ToArray copies the current elements, and the new List(Of EntityBase) holds the same task
	''' objects. Adding or removing items later in either list does not affect the other, but
	''' changes to a task show in both.
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray)
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of WorkflowTask)
		' Passes this list itself, not a copy, with ReaderPropertyInformation as the property list
		' for the reader to expose.
		Return New MxBusinessObjectDataReader(Of WorkflowTask)(Me, WorkflowTask.ReaderPropertyInformation)
	End Function

#End Region

End Class
