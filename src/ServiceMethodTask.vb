' ServiceMethodTask carries one task's settings as eleven typed fields, and ServiceMethodTaskList
' holds a set of them. A task can be filled from explicit values, from the current row of an
' IDataReader, or from an IDictionary, each time by matching column or key names to the fields.
' Property setters act only on a real change: they store the value, drop the cached Items
' dictionary and raise OnPropertyChanged, so Items is rebuilt lazily from current fields. The list
' reads every row of a reader into tasks, and can hand itself back out as a data reader by using
' the property order that PropertyInformation gives.
#Region "Usings"

Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Data
Imports System.Collections.Generic

#End Region

#Region "ServiceMethodTask"

''' <summary>
''' Items overrides a member of EntityBase, so base-class code that reads Items sees this entity's
''' field values keyed by property name.
''' </summary>
<Serializable()> _
Public Class ServiceMethodTask
	Inherits EntityBase


#Region "Public Properties"

	Public Overridable Property NameId() As Global.System.Int32
		Get
			Return _nameId
		End Get
		Set(ByVal value As Global.System.Int32)
			' For Int32 and Boolean, CObj boxes the value and the box is never Nothing, so the Is
			' Nothing branches are always false and only the Equals test decides; setting NameId
			' to 5 when it already holds 5 raises no notification and keeps the cached Items.
			If CObj(_nameId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _nameId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_nameId) Is Nothing) Then
				_nameId = value
				_items = Nothing
				OnPropertyChanged("NameId")
			End If
		End Set
	End Property
	Public Overridable Property TaskName() As Global.System.String
		Get
			Return _taskName
		End Get
		Set(ByVal value As Global.System.String)
			' AndAlso binds tighter than OrElse and short-circuits, so _taskName.Equals is reached
			' only when _taskName is not Nothing; Nothing to "a", "a" to "b" and "a" to Nothing
			' all count as changes, and Equals is ordinal, so "a" to "A" is a change too.
			If _taskName Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _taskName.Equals(value)) OrElse (value Is Nothing AndAlso Not _taskName Is Nothing) Then
				_taskName = value
				_items = Nothing
				OnPropertyChanged("TaskName")
			End If
		End Set
	End Property
	''' <summary>
	''' No range is checked here or in the other Int32 setters; negative values and Int32.MinValue
	''' are stored as given.
	''' </summary>
	Public Overridable Property LogLevel() As Global.System.Int32
		Get
			Return _logLevel
		End Get
		Set(ByVal value As Global.System.Int32)
			If CObj(_logLevel) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _logLevel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_logLevel) Is Nothing) Then
				_logLevel = value
				_items = Nothing
				OnPropertyChanged("LogLevel")
			End If
		End Set
	End Property
	Public Overridable Property LogEnabled() As Global.System.Int32
		Get
			Return _logEnabled
		End Get
		Set(ByVal value As Global.System.Int32)
			If CObj(_logEnabled) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _logEnabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_logEnabled) Is Nothing) Then
				_logEnabled = value
				_items = Nothing
				OnPropertyChanged("LogEnabled")
			End If
		End Set
	End Property
	Public Overridable Property AutoStart() As Global.System.Int32
		Get
			Return _autoStart
		End Get
		Set(ByVal value As Global.System.Int32)
			If CObj(_autoStart) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _autoStart.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_autoStart) Is Nothing) Then
				_autoStart = value
				_items = Nothing
				OnPropertyChanged("AutoStart")
			End If
		End Set
	End Property
	Public Overridable Property ServiceMethod() As Global.System.String
		Get
			Return _serviceMethod
		End Get
		Set(ByVal value As Global.System.String)
			' Same null-aware string comparison as TaskName: String.Empty and Nothing are
			' different values, so moving between them raises ServiceMethod.
			If _serviceMethod Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _serviceMethod.Equals(value)) OrElse (value Is Nothing AndAlso Not _serviceMethod Is Nothing) Then
				_serviceMethod = value
				_items = Nothing
				OnPropertyChanged("ServiceMethod")
			End If
		End Set
	End Property
	Public Overridable Property EventDrivenTask() As Global.System.Boolean
		Get
			Return _eventDrivenTask
		End Get
		Set(ByVal value As Global.System.Boolean)
			If CObj(_eventDrivenTask) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _eventDrivenTask.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_eventDrivenTask) Is Nothing) Then
				_eventDrivenTask = value
				_items = Nothing
				OnPropertyChanged("EventDrivenTask")
			End If
		End Set
	End Property
	Public Overridable Property DelaySeconds() As Global.System.Int32
		Get
			Return _delaySeconds
		End Get
		Set(ByVal value As Global.System.Int32)
			If CObj(_delaySeconds) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _delaySeconds.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_delaySeconds) Is Nothing) Then
				_delaySeconds = value
				_items = Nothing
				OnPropertyChanged("DelaySeconds")
			End If
		End Set
	End Property
	Public Overridable Property RetriesCount() As Global.System.Int32
		Get
			Return _retriesCount
		End Get
		Set(ByVal value As Global.System.Int32)
			If CObj(_retriesCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _retriesCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_retriesCount) Is Nothing) Then
				_retriesCount = value
				_items = Nothing
				OnPropertyChanged("RetriesCount")
			End If
		End Set
	End Property
	Public Overridable Property RetryIntervalSeconds() As Global.System.Int32
		Get
			Return _retryIntervalSeconds
		End Get
		Set(ByVal value As Global.System.Int32)
			If CObj(_retryIntervalSeconds) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _retryIntervalSeconds.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_retryIntervalSeconds) Is Nothing) Then
				_retryIntervalSeconds = value
				_items = Nothing
				OnPropertyChanged("RetryIntervalSeconds")
			End If
		End Set
	End Property
	Public Overridable Property QueueNumber() As Global.System.Int32
		Get
			Return _queueNumber
		End Get
		Set(ByVal value As Global.System.Int32)
			If CObj(_queueNumber) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _queueNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_queueNumber) Is Nothing) Then
				_queueNumber = value
				_items = Nothing
				OnPropertyChanged("QueueNumber")
			End If
		End Set
	End Property

#End Region

	''' <summary>
	''' Backing fields are hidden from the debugger so only the properties show; constructors write
	''' them directly and skip the setter logic.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _nameId As Global.System.Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _taskName As Global.System.String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _logLevel As Global.System.Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _logEnabled As Global.System.Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _autoStart As Global.System.Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _serviceMethod As Global.System.String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _eventDrivenTask As Global.System.Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _delaySeconds As Global.System.Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _retriesCount As Global.System.Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _retryIntervalSeconds As Global.System.Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _queueNumber As Global.System.Int32

	''' <summary>
	''' One shared instance per AppDomain, built on first use of Empty and then handed to every
	''' caller.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As ServiceMethodTask

	''' <summary>
	''' Cache behind Items; Nothing means it must be rebuilt, and every setter resets it after a
	''' change.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

#Region "CTOR"

	''' <summary>
	''' Leaves Int32 fields at 0, strings at Nothing and EventDrivenTask at False, which differs
	''' from the Int32.MinValue and String.Empty values that Empty uses.
	''' </summary>
	Public Sub New()
	End Sub
	''' <summary>
	''' Writes fields directly, so no change events fire; _items is still Nothing, so the first
	''' Items read reflects these values.
	''' </summary>
	Public Sub New(ByVal nameId As Global.System.Int32, ByVal taskName As Global.System.String, ByVal logLevel As Global.System.Int32, ByVal logEnabled As Global.System.Int32, ByVal autoStart As Global.System.Int32, ByVal serviceMethod As Global.System.String, ByVal eventDrivenTask As Global.System.Boolean, ByVal delaySeconds As Global.System.Int32, ByVal retriesCount As Global.System.Int32, ByVal retryIntervalSeconds As Global.System.Int32, ByVal queueNumber As Global.System.Int32)
		_nameId = nameId
		_taskName = taskName
		_logLevel = logLevel
		_logEnabled = logEnabled
		_autoStart = autoStart
		_serviceMethod = serviceMethod
		_eventDrivenTask = eventDrivenTask
		_delaySeconds = delaySeconds
		_retriesCount = retriesCount
		_retryIntervalSeconds = retryIntervalSeconds
		_queueNumber = queueNumber
	End Sub

	''' <summary>
	''' Closes the reader after taking one row, so it suits a reader that returns a single task.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Reads the row the reader already points at and never calls Read, so the caller must have
	''' advanced it; the last argument of each call is the fallback handed to DataHelper,
	''' Int32.MinValue for integers and Nothing for strings.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		_nameId = DataHelper.TryGetValueFromReader(Of Int32)(reader, "NameId", Int32.MinValue)
		_taskName = DataHelper.TryGetValueFromReader(Of String)(reader, "TaskName", Nothing)
		_logLevel = DataHelper.TryGetValueFromReader(Of Int32)(reader, "LogLevel", Int32.MinValue)
		_logEnabled = DataHelper.TryGetValueFromReader(Of Int32)(reader, "LogEnabled", Int32.MinValue)
		_autoStart = DataHelper.TryGetValueFromReader(Of Int32)(reader, "AutoStart", Int32.MinValue)
		_serviceMethod = DataHelper.TryGetValueFromReader(Of String)(reader, "ServiceMethod", Nothing)
		_eventDrivenTask = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EventDrivenTask", False)
		_delaySeconds = DataHelper.TryGetValueFromReader(Of Int32)(reader, "DelaySeconds", Int32.MinValue)
		_retriesCount = DataHelper.TryGetValueFromReader(Of Int32)(reader, "RetriesCount", Int32.MinValue)
		_retryIntervalSeconds = DataHelper.TryGetValueFromReader(Of Int32)(reader, "RetryIntervalSeconds", Int32.MinValue)
		_queueNumber = DataHelper.TryGetValueFromReader(Of Int32)(reader, "QueueNumber", Int32.MinValue)
		' ServiceMethodTaskList passes False here so it can go on reading further rows from the
		' same reader.
		If closeAfterRead = True Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' String fallbacks here are String.Empty, not Nothing as in the reader constructor, so the
	''' same missing column gives a different TaskName depending on the source.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_nameId = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "NameId", Int32.MinValue)
		_taskName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TaskName", String.Empty)
		_logLevel = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "LogLevel", Int32.MinValue)
		_logEnabled = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "LogEnabled", Int32.MinValue)
		_autoStart = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "AutoStart", Int32.MinValue)
		_serviceMethod = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ServiceMethod", String.Empty)
		_eventDrivenTask = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EventDrivenTask", False)
		_delaySeconds = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "DelaySeconds", Int32.MinValue)
		_retriesCount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "RetriesCount", Int32.MinValue)
		_retryIntervalSeconds = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "RetryIntervalSeconds", Int32.MinValue)
		_queueNumber = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "QueueNumber", Int32.MinValue)
	End Sub

#End Region

#Region "Public Shared Functions"
	''' <summary>
	''' XmlIgnore keeps this derived view out of XML serialization. The dictionary holds boxed
	''' copies of the Int32 and Boolean fields taken when it is built, so editing it does not change
	''' the entity, and a reference kept by a caller goes stale once any setter clears _items.
	''' </summary>
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				' Keys match the property names, in the same order PropertyInformation lists them.
				_items.Add("NameId", _nameId)
				_items.Add("TaskName", _taskName)
				_items.Add("LogLevel", _logLevel)
				_items.Add("LogEnabled", _logEnabled)
				_items.Add("AutoStart", _autoStart)
				_items.Add("ServiceMethod", _serviceMethod)
				_items.Add("EventDrivenTask", _eventDrivenTask)
				_items.Add("DelaySeconds", _delaySeconds)
				_items.Add("RetriesCount", _retriesCount)
				_items.Add("RetryIntervalSeconds", _retryIntervalSeconds)
				_items.Add("QueueNumber", _queueNumber)
			End If
			Return _items
		End Get
	End Property


	''' <summary>
	''' Filled through the setters, so the new instance raises its own change events; Nothing for a
	''' Boolean is False, equal to the default, so EventDrivenTask raises none. Because the instance
	''' is shared, setting a property on it changes what every later Empty call returns.
	''' </summary>
	Public Shared ReadOnly Property Empty() As ServiceMethodTask
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New ServiceMethodTask
				With emptyInstance
					.NameId = Int32.MinValue
					.TaskName = System.String.Empty
					.LogLevel = Int32.MinValue
					.LogEnabled = Int32.MinValue
					.AutoStart = Int32.MinValue
					.ServiceMethod = System.String.Empty
					.EventDrivenTask = Nothing
					.DelaySeconds = Int32.MinValue
					.RetriesCount = Int32.MinValue
					.RetryIntervalSeconds = Int32.MinValue
					.QueueNumber = Int32.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
	''' <summary>
	''' Looks each property up by name with reflection; GetProperty returns Nothing for a name that
	''' no longer exists, so a renamed property must be renamed here as well. The collection is
	''' rebuilt on every call.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim type As Type = GetType(ServiceMethodTask)
		Dim piList As New PropertyInfoCollection
		piList.Add(type.GetProperty("NameId"))
		piList.Add(type.GetProperty("TaskName"))
		piList.Add(type.GetProperty("LogLevel"))
		piList.Add(type.GetProperty("LogEnabled"))
		piList.Add(type.GetProperty("AutoStart"))
		piList.Add(type.GetProperty("ServiceMethod"))
		piList.Add(type.GetProperty("EventDrivenTask"))
		piList.Add(type.GetProperty("DelaySeconds"))
		piList.Add(type.GetProperty("RetriesCount"))
		piList.Add(type.GetProperty("RetryIntervalSeconds"))
		piList.Add(type.GetProperty("QueueNumber"))
		Return piList
	End Function
	''' <summary>
	''' CreateReader uses this one, so reader columns follow the same eleven properties in the same
	''' order.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region

End Class

#End Region

#Region "ServiceMethodTaskList"

''' <summary>
''' A List of tasks with constructors for loading from a data reader.
''' </summary>
<Serializable()> _
Public Class ServiceMethodTaskList
	Inherits List(Of ServiceMethodTask)

	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal collection As IEnumerable(Of ServiceMethodTask))
		MyBase.New(collection)
	End Sub
	''' <summary>
	''' Closes the reader once all rows are read.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Every Read that returns True adds one task, so three rows give three entries and an empty
	''' result gives an empty list. The Finally block runs even if a row fails to convert, closing
	''' the reader when closeAfterRead is True and it is still open.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read = True
				Me.Add(New ServiceMethodTask(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead = True Then
					reader.Close()
				End If
			End If
		End Try

	End Sub
	''' <summary>
	''' Copies the element references into a new List of EntityBase; the list is separate, but the
	''' tasks in it are the same objects.
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray)
	End Function

	''' <summary>
	''' Wraps this list in a data reader whose columns come from ReaderPropertyInformation, so the
	''' tasks can be consumed like query results.
	''' </summary>
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ServiceMethodTask)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ServiceMethodTask)(Me, ServiceMethodTask.ReaderPropertyInformation)
	End Function

End Class

#End Region
