' Holds one task's settings as a business object, together with a list type that loads many of
' them from a data reader. Each property setter writes its backing field and then drops the cached
' Items dictionary, so Items is rebuilt from the current fields the next time it is read. An
' instance can come from explicit values, from the row a reader is currently on, or from an
' IDictionary; the reader and dictionary paths pass fallback values to MxDataUtility for each
' field. ComprisTLogTaskList moves the reader row by row and closes it once at the end.
' PropertyInformation fixes the property set that CreateReader gives to
' MxBusinessObjectDataReader.
Option Explicit On
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ComprisTLogTask
    Inherits MxBusinessObject


#Region " Autogen Properties "

    ''' <summary>
    ''' Hidden from the debugger's variable windows so only the public property shows there; every
    ''' backing field below carries the same attribute.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskNameId As Integer
    ''' <summary>
    ''' Every property in this class is Overridable; an override that bypasses this setter would
    ''' leave an out-of-date Items cache in place.
    ''' </summary>
    Public Overridable Property TaskNameId() As Integer
        Get
            Return _taskNameId
        End Get
        Set(ByVal Value As Integer)
            _taskNameId = Value
            ' Any property added to this class needs this same line, or Items keeps returning the
            ' value captured before the change.
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskName As String
    Public Overridable Property TaskName() As String
        Get
            Return _taskName
        End Get
        Set(ByVal Value As String)
            _taskName = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskDescription As String
    Public Overridable Property TaskDescription() As String
        Get
            Return _taskDescription
        End Get
        Set(ByVal Value As String)
            _taskDescription = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pollPosId As Integer
    Public Overridable Property PollPosId() As Integer
        Get
            Return _pollPosId
        End Get
        Set(ByVal Value As Integer)
            _pollPosId = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pollingDirectory As String
    Public Overridable Property PollingDirectory() As String
        Get
            Return _pollingDirectory
        End Get
        Set(ByVal Value As String)
            _pollingDirectory = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _maxFiles As Int16 = 0
    Public Overridable Property MaxFiles() As Int16
        Get
            Return _maxFiles
        End Get
        Set(ByVal Value As Int16)
            _maxFiles = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _messageQueueNumber As Integer
    Public Overridable Property MessageQueueNumber() As Integer
        Get
            Return _messageQueueNumber
        End Get
        Set(ByVal Value As Integer)
            _messageQueueNumber = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _logLevel As Integer
    Public Overridable Property LogLevel() As Integer
        Get
            Return _logLevel
        End Get
        Set(ByVal Value As Integer)
            _logLevel = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _runAsync As Boolean
    Public Overridable Property RunAsync() As Boolean
        Get
            Return _runAsync
        End Get
        Set(ByVal Value As Boolean)
            _runAsync = Value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoStart As Boolean
    Public Overridable Property AutoStart() As Boolean
        Get
            Return _autoStart
        End Get
        Set(ByVal Value As Boolean)
            _autoStart = Value
            _items = Nothing
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Empty Constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Full Constructor
    ''' </summary>
    Public Sub New(ByVal taskNameId As Integer, ByVal taskName As String, ByVal taskDescription As String, ByVal pollPosId As Integer, ByVal pollingDirectory As String, ByVal maxFiles As Int16, ByVal messageQueueNumber As Integer, ByVal logLevel As Integer, ByVal runAsync As Boolean, ByVal autoStart As Boolean)
        _taskNameId = taskNameId
        _taskName = taskName
        _taskDescription = taskDescription
        _pollPosId = pollPosId
        _pollingDirectory = pollingDirectory
        _maxFiles = maxFiles
        _messageQueueNumber = messageQueueNumber
        _logLevel = logLevel
        _runAsync = runAsync
        _autoStart = autoStart
    End Sub

    ''' <summary>
    ''' DataReader Constructor
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the row the reader is already on, so the caller must have called Read first,
        ' as ComprisTLogTaskList does. Integer.MinValue is the fallback for the numeric fields,
        ' the same value Empty carries, so a row lacking TaskNameId gets Empty's TaskNameId.
        _taskNameId = MxDataUtility.TryGetValueFromReader(reader, "TaskNameId", Integer.MinValue)
        ' Text fields fall back to Nothing here, but to String.Empty in the dictionary constructor
        ' and in Empty, so a test for a missing name has to accept both.
        _taskName = MxDataUtility.TryGetValueFromReader(reader, "TaskName", CType(Nothing, String))
        _taskDescription = MxDataUtility.TryGetValueFromReader(reader, "TaskDescription", CType(Nothing, String))
        _pollPosId = MxDataUtility.TryGetValueFromReader(reader, "PollPosId", Integer.MinValue)
        _pollingDirectory = MxDataUtility.TryGetValueFromReader(reader, "PollingDirectory", CType(Nothing, String))
        _maxFiles = MxDataUtility.TryGetValueFromReader(reader, "MaxFiles", CShort(0))
        _messageQueueNumber = MxDataUtility.TryGetValueFromReader(reader, "MessageQueueNumber", Integer.MinValue)
        _logLevel = MxDataUtility.TryGetValueFromReader(reader, "LogLevel", Integer.MinValue)
        _runAsync = MxDataUtility.TryGetValueFromReader(reader, "RunAsync", False)
        _autoStart = MxDataUtility.TryGetValueFromReader(reader, "AutoStart", False)

        ' Closing is the default, which suits loading a single object; a caller reading several
        ' rows must pass False, or its next Read would hit a closed reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Dictionary Constructor
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same numeric fallbacks as the reader constructor, but strings default to
        ' String.Empty; the dictionary is only read and is not kept.
        _taskNameId = MxDataUtility.TryGetValueFromDictionary(dictionary, "TaskNameId", Integer.MinValue)
        _taskName = MxDataUtility.TryGetValueFromDictionary(dictionary, "TaskName", String.Empty)
        _taskDescription = MxDataUtility.TryGetValueFromDictionary(dictionary, "TaskDescription", String.Empty)
        _pollPosId = MxDataUtility.TryGetValueFromDictionary(dictionary, "PollPosId", Integer.MinValue)
        _pollingDirectory = MxDataUtility.TryGetValueFromDictionary(dictionary, "PollingDirectory", String.Empty)
        _maxFiles = MxDataUtility.TryGetValueFromDictionary(dictionary, "MaxFiles", CShort(0))
        _messageQueueNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "MessageQueueNumber", Integer.MinValue)
        _logLevel = MxDataUtility.TryGetValueFromDictionary(dictionary, "LogLevel", Integer.MinValue)
        _runAsync = MxDataUtility.TryGetValueFromDictionary(dictionary, "RunAsync", False)
        _autoStart = MxDataUtility.TryGetValueFromDictionary(dictionary, "AutoStart", False)
    End Sub

    ''' <summary>
    ''' Cache behind Items; Nothing means it has never been built or that a setter has run since.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after any setter, then the same
            ' instance is returned each time. It holds copies of the field values taken at build
            ' time, so editing the dictionary does not change the object. A dictionary obtained
            ' earlier also keeps its old values: read Items, set TaskName to "B", and the held
            ' dictionary still shows the old name while a fresh Items read shows "B".
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)()
                ' Keys are spelled exactly as the property names.
                _items.Add("TaskNameId", _taskNameId)
                _items.Add("TaskName", _taskName)
                _items.Add("TaskDescription", _taskDescription)
                _items.Add("PollPosId", _pollPosId)
                _items.Add("PollingDirectory", _pollingDirectory)
                _items.Add("MaxFiles", _maxFiles)
                _items.Add("MessageQueueNumber", _messageQueueNumber)
                _items.Add("LogLevel", _logLevel)
                _items.Add("RunAsync", _runAsync)
                _items.Add("AutoStart", _autoStart)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ComprisTLogTask
    ''' <summary>
    ''' A single shared instance, created on first access and reused for every caller. Its
    ''' properties can still be set, so assigning to Empty.TaskName changes it for all later users.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ComprisTLogTask
        Get
            If (_empty Is Nothing) Then
                Dim emptyInstance As New ComprisTLogTask()
                With emptyInstance
                    .TaskNameId = Integer.MinValue
                    .TaskName = String.Empty
                    .TaskDescription = String.Empty
                    .PollPosId = Integer.MinValue
                    .PollingDirectory = String.Empty
                    ' Zero rather than a MinValue marker for this Int16 field; the literal
                    ' converts to Int16.
                    .MaxFiles = 0
                    .MessageQueueNumber = Integer.MinValue
                    .LogLevel = Integer.MinValue
                    .RunAsync = False
                    .AutoStart = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Poplulate a PropertyInfoCollection used by reader for this Domain Class
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on each call, so one caller's changes to its collection do not
        ' reach another's.
        Dim propertyInfos As New PropertyInfoCollection()
        Dim thisType As Type = GetType(ComprisTLogTask)

        ' GetProperty looks up the name as a string, so if a property is renamed without updating
        ' this text, that entry becomes Nothing. The entries are added in the order they are
        ' handed to MxBusinessObjectDataReader through CreateReader.
        propertyInfos.Add(thisType.GetProperty("TaskNameId"))
        propertyInfos.Add(thisType.GetProperty("TaskName"))
        propertyInfos.Add(thisType.GetProperty("TaskDescription"))
        propertyInfos.Add(thisType.GetProperty("PollPosId"))
        propertyInfos.Add(thisType.GetProperty("PollingDirectory"))
        propertyInfos.Add(thisType.GetProperty("MaxFiles"))
        propertyInfos.Add(thisType.GetProperty("MessageQueueNumber"))
        propertyInfos.Add(thisType.GetProperty("LogLevel"))
        propertyInfos.Add(thisType.GetProperty("RunAsync"))
        propertyInfos.Add(thisType.GetProperty("AutoStart"))

        Return propertyInfos
    End Function

    ''' <summary>
    ''' Plain alias of PropertyInformation; the list's CreateReader calls it by this name.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

<Serializable()> _
Public Class ComprisTLogTaskList
    Inherits List(Of ComprisTLogTask)

#Region " Event Processing "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Try/Finally makes the close below run even if building an item throws partway through
        ' the rows.
        Try
            ' Starts from wherever the reader already is, so rows consumed earlier are not
            ' included; an empty result leaves the list empty.
            Do While reader.Read
                ' Passing False stops each item from closing the shared reader after the first
                ' row.
                MyBase.Add(New ComprisTLogTask(reader, False))
            Loop
        Finally
            ' Leaves the reader open when the caller asked to keep it, and skips the call if it is
            ' already closed.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Contert this IList into an IList of MxBusinessObject
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' It is necessary to perform this conversion before adding items to a DomainEventArgs object due to 
    ''' the way Generics work.
    ''' </remarks>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray gives a ComprisTLogTask array, which array covariance lets pass as an
        ' IEnumerable of MxBusinessObject. The new list is separate from this one but holds the
        ' same item objects, so a change to an item shows in both.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ComprisTLogTask)
        ' Wraps this list itself, with a freshly built property set on each call.
        Return New MxBusinessObjectDataReader(Of ComprisTLogTask)(Me, ComprisTLogTask.ReaderPropertyInformation())
    End Function

#End Region

End Class
