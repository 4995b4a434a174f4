' Holds five settings for a named queue: an ID, the queue name, a daily deadline as a TimeSpan, a
' pacing threshold and a polling delay. They are filled positionally, from the current row of a
' data reader, or from a dictionary. Each setter assigns only when the value differs, then drops
' the cached Items dictionary and calls OnPropertyChanged with the property name. Items is rebuilt
' from the fields on its next read. A shared Empty instance is created on first use, and
' PropertyInformation lists the five properties by reflection for readers over lists of these
' objects.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace BaseSystem.Queues
    <Serializable()>
    Public Class QueuePacingConfiguration
        Inherits EntityBase

#Region " Fields "

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _queueProcessingConfigurationId As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _queueName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _dailyDeadline As System.TimeSpan
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _pacingThreshold As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _pollingDelay As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As QueuePacingConfiguration
        ''' <summary>
        ''' Cache behind Items; Nothing means it is rebuilt on the next read, and each setter that
        ''' changes a value resets it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Leaves the ID, threshold and delay at 0, the name Nothing and the deadline
        ''' TimeSpan.Zero, which differ from Empty's Int32.MinValue and empty-string values.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Writes the fields directly, so no change notification is raised.
        ''' </summary>
        Public Sub New(ByVal queueProcessingConfigurationId As Int32, ByVal queueName As String, ByVal dailyDeadline As System.TimeSpan, ByVal pacingThreshold As Int32, ByVal pollingDelay As Int32)
            Me._queueProcessingConfigurationId = queueProcessingConfigurationId
            Me._queueName = queueName
            Me._dailyDeadline = dailyDeadline
            Me._pacingThreshold = pacingThreshold
            Me._pollingDelay = pollingDelay
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the current row and never advances it. The fallbacks passed are
        ''' Int32.MinValue for the integers and Nothing for the name; Nothing for a TimeSpan is its
        ''' default, TimeSpan.Zero.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me._queueProcessingConfigurationId = DataHelper.TryGetValueFromReader(Of Int32)(reader, "QueueProcessingConfigurationId", Int32.MinValue)
            Me._queueName = DataHelper.TryGetValueFromReader(Of String)(reader, "QueueName", Nothing)
            Me._dailyDeadline = DataHelper.TryGetValueFromReader(Of System.TimeSpan)(reader, "DailyDeadline", Nothing)
            Me._pacingThreshold = DataHelper.TryGetValueFromReader(Of Int32)(reader, "PacingThreshold", Int32.MinValue)
            Me._pollingDelay = DataHelper.TryGetValueFromReader(Of Int32)(reader, "PollingDelay", Int32.MinValue)
            ' The list constructor passes False here so its loop can keep reading later rows.
            If closeAfterRead Then reader.Close()
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            Me._queueProcessingConfigurationId = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "QueueProcessingConfigurationId", Int32.MinValue)
            ' The name's fallback is String.Empty here but Nothing in the reader constructor.
            Me._queueName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "QueueName", String.Empty)
            Me._dailyDeadline = DataHelper.TryGetValueFromDictionary(Of System.TimeSpan)(dictionary, "DailyDeadline", Nothing)
            Me._pacingThreshold = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "PacingThreshold", Int32.MinValue)
            Me._pollingDelay = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "PollingDelay", Int32.MinValue)
        End Sub

#End Region

#Region " Properties "

        Public Overridable Property QueueProcessingConfigurationId() As Int32
            Get
                Return _queueProcessingConfigurationId
            End Get
            Set(ByVal value As Int32)
                ' CObj boxes the Int32, and a boxed value is never Nothing, so the outcome rests
                ' on Equals. With a current value of 5, setting 5 changes nothing and raises no
                ' event, while setting 6 stores it, clears the Items cache and calls
                ' OnPropertyChanged.
                If (CObj(_queueProcessingConfigurationId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _queueProcessingConfigurationId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_queueProcessingConfigurationId) IsNot Nothing)) Then
                    _queueProcessingConfigurationId = value
                    _items = Nothing
                    OnPropertyChanged("QueueProcessingConfigurationId")
                End If
            End Set
        End Property

        Public Overridable Property QueueName() As String
            Get
                Return _queueName
            End Get
            Set(ByVal value As String)
                ' Handles Nothing on either side before calling Equals. Nothing to "A" and "A" to
                ' Nothing both count as changes and "A" to "A" does not; since String.Equals
                ' compares ordinally, "a" to "A" is a change.
                If (_queueName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _queueName.Equals(value)) OrElse (value Is Nothing AndAlso _queueName IsNot Nothing)) Then
                    _queueName = value
                    _items = Nothing
                    OnPropertyChanged("QueueName")
                End If
            End Set
        End Property

        Public Overridable Property DailyDeadline() As System.TimeSpan
            Get
                Return _dailyDeadline
            End Get
            Set(ByVal value As System.TimeSpan)
                ' Same rule as the integer setters: only a TimeSpan that Equals reports as
                ' different is stored and announced.
                If (CObj(_dailyDeadline) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _dailyDeadline.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dailyDeadline) IsNot Nothing)) Then
                    _dailyDeadline = value
                    _items = Nothing
                    OnPropertyChanged("DailyDeadline")
                End If
            End Set
        End Property

        Public Overridable Property PacingThreshold() As Int32
            Get
                Return _pacingThreshold
            End Get
            Set(ByVal value As Int32)
                If (CObj(_pacingThreshold) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pacingThreshold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pacingThreshold) IsNot Nothing)) Then
                    _pacingThreshold = value
                    _items = Nothing
                    OnPropertyChanged("PacingThreshold")
                End If
            End Set
        End Property

        Public Overridable Property PollingDelay() As Int32
            Get
                Return _pollingDelay
            End Get
            Set(ByVal value As Int32)
                If (CObj(_pollingDelay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pollingDelay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pollingDelay) IsNot Nothing)) Then
                    _pollingDelay = value
                    _items = Nothing
                    OnPropertyChanged("PollingDelay")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns a dictionary of the property names that belong to this object and their Values
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built from the fields on the first read and after any setter that changed a
                ' value; a dictionary taken earlier keeps the values it had when built. XmlIgnore
                ' keeps it out of XML output.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("QueueProcessingConfigurationId", Me._queueProcessingConfigurationId)
                    _items.Add("QueueName", Me._queueName)
                    _items.Add("DailyDeadline", Me._dailyDeadline)
                    _items.Add("PacingThreshold", Me._pacingThreshold)
                    _items.Add("PollingDelay", Me._pollingDelay)
                End If
                Return _items
            End Get
        End Property

        Public Shared ReadOnly Property Empty As QueuePacingConfiguration
            Get
                ' Built once through the setters. On the fresh instance the ID, name, threshold
                ' and delay all differ from their new values, so each raises OnPropertyChanged.
                ' Setting DailyDeadline to Nothing, which is TimeSpan.Zero, equals the current
                ' value and raises nothing.
                If _empty Is Nothing Then
                    Dim emptyInstance As New QueuePacingConfiguration()
                    With emptyInstance
                        .QueueProcessingConfigurationId = Int32.MinValue
                        .QueueName = String.Empty
                        .DailyDeadline = Nothing
                        .PacingThreshold = Int32.MinValue
                        .PollingDelay = Int32.MinValue
                    End With
                    _empty = emptyInstance
                End If
                ' Every call returns the same shared instance, so changes made through it reach
                ' all later callers.
                Return _empty
            End Get
        End Property

#End Region

#Region " Functions - Property Information "

        ''' <summary>
        ''' Returns a PropertyInfoCollection containing meta data about this business object
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' A new collection is built on each call, in the same order as the Items keys.
            ' GetProperty returns Nothing for a name with no matching public property, so renaming
            ' a property means updating its string here.
            Dim propertyInfoList As PropertyInfoCollection = New PropertyInfoCollection()
            Dim type As Type = GetType(QueuePacingConfiguration)
            propertyInfoList.Add(type.GetProperty("QueueProcessingConfigurationId"))
            propertyInfoList.Add(type.GetProperty("QueueName"))
            propertyInfoList.Add(type.GetProperty("DailyDeadline"))
            propertyInfoList.Add(type.GetProperty("PacingThreshold"))
            propertyInfoList.Add(type.GetProperty("PollingDelay"))
            Return propertyInfoList
        End Function

        ''' <summary>
        ''' Returns a PropertyInfoCollection containing meta data about this business object
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' The list's CreateReader passes this set to the reader it builds.
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace
