' Holds a PollPosId with a queue number, default and current MessagePriority values from
' System.Messaging, and a MessageWaiting count, built from arguments, a reader row or a
' dictionary. Field initializers, both data constructors and Empty all use queue number 1, Normal
' priorities and zero waiting. PollPosId starts at 0 for New() but is Long.MinValue in Empty and
' in the constructor arguments. Setters clear the cached Items dictionary so it is rebuilt from
' the current fields.
Imports System.Messaging
<Serializable()> _
Public Class SessionStatus
    Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region "Constructor\Destructor"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Takes both priorities separately, so a status can be created with its current priority
    ''' already different from the default.
    ''' </summary>
    Public Sub New(ByVal pollPosId As Long, ByVal messageQueueNumber As Integer, ByVal defaultPriority As MessagePriority, ByVal currentPriority As MessagePriority, ByVal messageWaiting As Integer)
        Me._pollPosId = pollPosId
        Me._messageQueueNumber = messageQueueNumber
        Me._defaultPriority = defaultPriority
        Me._currentPriority = currentPriority
        Me._messageWaiting = messageWaiting
    End Sub

    ''' <summary>
    ''' Reads the current row only, so Read must already have returned True. Each third argument
    ''' matches the field initializer and Empty, except PollPosId, which gets Long.MinValue here but
    ''' 0 from New().
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._pollPosId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "PollPosId", Long.MinValue)
        Me._messageQueueNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "MessageQueueNumber", 1)
        Me._defaultPriority = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "DefaultPriority", MessagePriority.Normal)
        Me._currentPriority = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "CurrentPriority", MessagePriority.Normal)
        Me._messageWaiting = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "MessageWaiting", 0)
        ' Left open when SessionStatusList passes False, so its loop can keep reading.
        If (closeAfterRead) Then reader.Close()
    End Sub

    ''' <summary>
    ''' Passes the same third arguments as the reader constructor for PollPosId, queue number, both
    ''' priorities and waiting count.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._pollPosId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "PollPosId", Long.MinValue)
        Me._messageQueueNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "MessageQueueNumber", 1)
        Me._defaultPriority = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "DefaultPriority", MessagePriority.Normal)
        Me._currentPriority = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "CurrentPriority", MessagePriority.Normal)
        Me._messageWaiting = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "MessageWaiting", 0)
    End Sub

#End Region

#Region "Public Properties"

    Private _pollPosId As Long
    Public Property PollPosId() As Long
        Get
            Return Me._pollPosId
        End Get
        Set(ByVal Value As Long)
            Me._pollPosId = Value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The initializer 1 makes a parameterless instance match Empty and the constructor arguments.
    ''' </summary>
    Private _messageQueueNumber As Integer = 1
    Public Property MessageQueueNumber() As Integer
        Get
            Return Me._messageQueueNumber
        End Get
        Set(ByVal value As Integer)
            Me._messageQueueNumber = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Normal here, and on the current priority, keeps New() consistent with Empty.
    ''' </summary>
    Private _defaultPriority As System.Messaging.MessagePriority = MessagePriority.Normal
    Public Property DefaultPriority() As System.Messaging.MessagePriority
        Get
            Return Me._defaultPriority
        End Get
        Set(ByVal value As system.messaging.MessagePriority)
            Me._defaultPriority = value
            Me._items = Nothing
        End Set
    End Property

    Private _currentPriority As System.Messaging.MessagePriority = MessagePriority.Normal
    Public Property CurrentPriority() As System.Messaging.MessagePriority
        Get
            Return Me._currentPriority
        End Get
        Set(ByVal value As System.Messaging.MessagePriority)
            Me._currentPriority = value
            Me._items = Nothing
        End Set
    End Property

    Private _messageWaiting As Integer = 0
    Public Property MessageWaiting() As Integer
        Get
            Return Me._messageWaiting
        End Get
        Set(ByVal value As Integer)
            Me._messageWaiting = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Lazy snapshot of the fields for Items, cleared by every setter.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Priorities are stored boxed as MessagePriority values, not as plain integers.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("PollPosId", Me._pollPosId)
                Me._items.Add("MessageQueueNumber", Me._messageQueueNumber)
                Me._items.Add("DefaultPriority", Me._defaultPriority)
                Me._items.Add("CurrentPriority", Me._currentPriority)
                Me._items.Add("MessageWaiting", Me._messageWaiting)
            End If
            Return Me._items
        End Get
    End Property

    Private Shared _empty As SessionStatus
    Public Shared ReadOnly Property Empty() As SessionStatus
        Get
            ' Created once and then shared; changing a property on it changes what every later
            ' caller of Empty sees.
            If _empty Is Nothing Then
                Dim emptyInstance As New SessionStatus()
                With emptyInstance
                    .PollPosId = Long.MinValue
                    .MessageQueueNumber = 1
                    .DefaultPriority = System.Messaging.MessagePriority.Normal
                    .CurrentPriority = System.Messaging.MessagePriority.Normal
                    .MessageWaiting = 0
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class
