Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Configuration
Imports Brinofen.MsmqLibs
Imports RENVATEC.Utilities

Namespace BaseSystem.Queues
    ''' <summary>
    ''' Holds a queue name, builds its MSMQ path on demand and reads the queue's message count on
    ''' demand.
    ''' </summary>
    <Serializable()>
    Public Class MessageQueueInformation
        Inherits EntityBase

#Region " Fields "
        'backing field so that the FQQN has to be created only if necessary
        Private _queueFormatName As String

        'backing field to populate on demand (i.e. Length)
        Private _length As Int32

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _queueName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As MessageQueueInformation
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Properties "

        ''' <summary>
        ''' The Fully Qualified QName which is used to pass to the MsmqHelper object
        ''' </summary>
        Public ReadOnly Property QueueFormatName() As String
            Get
                ' An empty result is not kept, so it is rebuilt on every read while there is no
                ' queue name. Once a non-empty path is built it is kept; setting QueueName
                ' afterwards does not rebuild it.
                If String.IsNullOrEmpty(_queueFormatName) Then _queueFormatName = CreateQueueFormatName()
                Return _queueFormatName
            End Get
        End Property

        ''' <summary>
        ''' Will go and retrieve the length of the queue.
        ''' </summary>
        Public Property Length As Int32
            Get
                ' -1 means "not yet fetched". The count is asked of MSMQ once and then cached, so
                ' later reads do not follow the live queue. Setting -1 through the Friend setter
                ' forces a fresh fetch.
                If _length = -1 Then
                    _length = GetQueueLength()
                End If
                Return _length
            End Get
            Friend Set(ByVal value As Int32)
                _length = value
            End Set
        End Property

        ''' <summary>
        ''' Determines if the queue length is exceeding the maximum allowed queue size.
        ''' </summary>
        ''' <param name="maximumSize">maximum allowed queue size</param>
        Public Function MaximumQueueSizeExceeded(ByVal maximumSize As Int32) As Boolean
            ' Strictly greater: with maximumSize 100, a length of 100 gives False and 101 gives
            ' True. The first call fetches the length.
            Return Length > maximumSize
        End Function
#End Region

#Region " Functions - Queue Information Retrieval "

        ''' <summary>
        ''' The number of messages in the queue.
        ''' </summary>
        Private Function GetQueueLength() As Int32
            ' QueueFormatName is empty when no queue name is set.
            Return MsmqHelper.GetCount(QueueFormatName)
        End Function

#End Region

#Region " Functions - Helper/Utility "

        Friend Function CreateQueueFormatName() As String

            ' Without a queue name, no server prefix is added.
            If String.IsNullOrEmpty(_queueName) Then Return String.Empty

            Dim msmqServer As String = MxAppSettings.MessageQueueServer
            ' Empty, "localhost" in any case, or ".", once trimmed, mean the local machine.
            ' Example: queue "orders" becomes ".\orders", and on server "srv01" it becomes
            ' "FORMATNAME:DIRECT=OS:srv01\orders".
            If (String.IsNullOrEmpty(msmqServer) OrElse msmqServer.Trim().ToLower() = "localhost" OrElse msmqServer.Trim() = ".") Then
                msmqServer = ".\"
            Else
                msmqServer = String.Format("FORMATNAME:DIRECT=OS:{0}\", msmqServer)
            End If

            Return msmqServer & _queueName

        End Function

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Each constructor must set _length to -1 itself. Left at 0, Length would report an empty
        ''' queue without ever asking MSMQ.
        ''' </summary>
        Public Sub New()
            _length = -1 'ensures that the length is set as such (if set as a field in declaration it will not occur)
        End Sub

        Public Sub New(ByVal queueName As String)
            _length = -1 'ensures that the length is set as such (if set as a field in declaration it will not occur)
            _queueName = queueName
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _length = -1 'ensures that the length is set as such (if set as a field in declaration it will not occur)
            ' The reader fallback is Nothing and the dictionary fallback is String.Empty; either
            ' way CreateQueueFormatName returns an empty string.
            Me._queueName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "QueueName", Nothing)
            If closeAfterRead Then reader.Close()
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _length = -1 'ensures that the length is set as such (if set as a field in declaration it will not occur)
            Me._queueName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "QueueName", String.Empty)
        End Sub

#End Region

#Region " Properties "

        Public Overridable Property QueueName() As String
            Get
                Return _queueName
            End Get
            Set(ByVal value As String)
                ' The Nothing checks keep _queueName.Equals from being called on Nothing. The
                ' comparison is ordinal and case-sensitive.
                If (_queueName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _queueName.Equals(value)) OrElse (value Is Nothing AndAlso _queueName IsNot Nothing)) Then
                    _queueName = value
                    _items = Nothing
                    OnPropertyChanged("QueueName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns a dictionary of the property names that belong to this object and their Values
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("QueueName", Me._queueName)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' One instance, shared by every caller. It has an empty queue name, so its QueueFormatName
        ''' is empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty As MessageQueueInformation
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New MessageQueueInformation()
                    With emptyInstance
                        .QueueName = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Functions - Property Information "

        ''' <summary>
        ''' Returns a PropertyInfoCollection containing meta data about this business object
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfoList As PropertyInfoCollection = New PropertyInfoCollection()
            Dim type As Type = GetType(MessageQueueInformation)
            propertyInfoList.Add(type.GetProperty("QueueName"))
            Return propertyInfoList
        End Function

        ''' <summary>
        ''' Returns a PropertyInfoCollection containing meta data about this business object
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace
