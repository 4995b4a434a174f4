' Represents a dashboard message with text, category, visibility, target entities, display time
' ranges and an expiry measured from its creation time. An instance comes from a parameterless
' constructor, explicit values, a data reader's current row or a dictionary, and each route fills
' the same nine fields with its own defaults. Every property setter drops the cached Items
' dictionary, so the next read rebuilds it from current field values. PropertyInformation lists
' the same nine properties for reader-style access, and Key exposes Id so keyed collections can
' index messages.
Imports MxDataUtility = RENVATEC.Utilities.MxDataUtility
Imports MxConstants = RENVATEC.Utilities.MxConstants
Imports PropertyInfoCollection = RENVATEC.Utilities.PropertyInfoCollection

Namespace Reporting

    <Serializable()> Public Class DashboardMessage
        Inherits MxBusinessObject

        Private _timeRanges As MessageTimeRangeCollection
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _id As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _expiryUnit As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _expiryInterval As TimeUnit
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _created As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _targetEntities As List(Of Long)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _text As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _category As MessageCategory
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _visibility As MessageVisibility
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _messageDisplayTimes As MessageTimeRangeCollection
        ''' <summary>
        ''' There is one shared instance behind Empty, so any change made through it is seen by
        ''' every caller of Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As DashboardMessage
        ''' <summary>
        ''' This cache of field values is built on the first Items read and reset to Nothing by each
        ''' setter; constructors write fields directly while it is still Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        Public ReadOnly Property CssClass As String
            Get
                ' The class name uses the enum member's name, so a News category gives
                ' "dashBoardMessageCategoryNews".
                Return "dashBoardMessageCategory" & Me.Category.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Treats ExpiryUnit as a count and ExpiryInterval as its unit, so 3 with Day gives 3*24*60
        ''' = 4320 minutes. An unset count (Integer.MinValue, the reader, dictionary and Empty
        ''' default) or any unit other than Hour or Day gives 0.
        ''' </summary>
        Public Function GetExpiryIntervalByMinute() As Integer
            If Me.ExpiryUnit = Integer.MinValue Then
                Return 0
            End If
            Select Case Me.ExpiryInterval
                Case TimeUnit.Hour
                    Return Me.ExpiryUnit * 60
                Case TimeUnit.Day
                    Return Me.ExpiryUnit * 24 * 60
                Case Else
                    Return 0
            End Select
        End Function

        Public ReadOnly Property IsExpired As Boolean
            Get
                ' Created at 09:00 with a 2-hour expiry gives 120 minutes, so the message is
                ' expired from 11:00 on. With a 0-minute result the message counts as expired once
                ' Now reaches Created. The comparison uses local time from DateTime.Now.
                If (DateTime.Now - Me.Created) >= TimeSpan.FromMinutes(GetExpiryIntervalByMinute()) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public Overridable Property Id() As String
            Get
                Return _id
            End Get
            Set(ByVal value As String)
                _id = value
                ' Clearing _items here and in every setter below makes Items rebuild with the new
                ' value.
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ExpiryUnit() As Integer
            Get
                Return _expiryUnit
            End Get
            Set(ByVal value As Integer)
                _expiryUnit = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ExpiryInterval() As TimeUnit
            Get
                Return _expiryInterval
            End Get
            Set(ByVal value As TimeUnit)
                _expiryInterval = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Created() As DateTime
            Get
                Return _created
            End Get
            Set(ByVal value As DateTime)
                _created = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property TargetEntities() As List(Of Long)
            Get
                Return _targetEntities
            End Get
            Set(ByVal value As List(Of Long))
                _targetEntities = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Category() As MessageCategory
            Get
                Return _category
            End Get
            Set(ByVal value As MessageCategory)
                _category = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Visibility() As MessageVisibility
            Get
                Return _visibility
            End Get
            Set(ByVal value As MessageVisibility)
                _visibility = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property MessageDisplayTimes() As MessageTimeRangeCollection
            Get
                Return _messageDisplayTimes
            End Get
            Set(ByVal value As MessageTimeRangeCollection)
                _messageDisplayTimes = value
                _items = Nothing
            End Set
        End Property

        Public Sub New()
            ' Only this constructor creates an empty MessageDisplayTimes collection. The other
            ' constructors take it from arguments or data and may leave it Nothing.
            MyBase.New()
            'Call the loader for the new extended properties
            Me.NewExtended()
        End Sub

        Public Sub New(ByVal id As String, ByVal expiryUnit As Integer, ByVal expiryInterval As TimeUnit, ByVal created As DateTime, ByVal targetEntities As List(Of Long), ByVal text As String, ByVal category As MessageCategory, ByVal visibility As MessageVisibility, ByVal messageDisplayTimes As MessageTimeRangeCollection)
            ' The list and collection references are stored as passed, so later changes the caller
            ' makes to them show through this message.
            MyBase.new()
            _id = id
            _expiryUnit = expiryUnit
            _expiryInterval = expiryInterval
            _created = created
            _targetEntities = targetEntities
            _text = text
            _category = category
            _visibility = visibility
            _messageDisplayTimes = messageDisplayTimes
        End Sub

        ''' <summary>
        ''' Reads the reader's current row, so Read must already have been called;
        ''' DashboardMessageCollection passes False to keep the reader open between rows. Fallbacks
        ''' are Integer.MinValue for the expiry count, Hour, the null date constant, News and
        ''' AboveStore, and Nothing for Id, Text, TargetEntities and MessageDisplayTimes.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Primary Key
            _id = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Id", Nothing)
            ' Rest of standard properties
            _expiryUnit = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ExpiryUnit", Integer.MinValue)
            _expiryInterval = MxDataUtility.TryGetValueFromReader(Of TimeUnit)(reader, "ExpiryInterval", (TimeUnit.Hour))
            _created = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "Created", MxConstants.DATETIME_NULL)
            _targetEntities = MxDataUtility.TryGetValueFromReader(Of List(Of Long))(reader, "TargetEntities", Nothing)
            _text = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Text", Nothing)
            _category = MxDataUtility.TryGetValueFromReader(Of MessageCategory)(reader, "Category", CType((MessageCategory.News), MessageCategory))
            _visibility = MxDataUtility.TryGetValueFromReader(Of MessageVisibility)(reader, "Visibility", CType((MessageVisibility.AboveStore), MessageVisibility))
            _messageDisplayTimes = MxDataUtility.TryGetValueFromReader(Of MessageTimeRangeCollection)(reader, "MessageDisplayTimes", Nothing)

            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Fills the same fields as the reader constructor, except that Id and Text fall back to
        ''' String.Empty instead of Nothing, matching Empty.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.new()
            ' Primary Key
            _id = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Id", String.Empty)
            ' Rest of standard properties
            _expiryUnit = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ExpiryUnit", Integer.MinValue)
            _expiryInterval = MxDataUtility.TryGetValueFromDictionary(Of TimeUnit)(dictionary, "ExpiryInterval", (TimeUnit.Hour))
            _created = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "Created", MxConstants.DATETIME_NULL)
            _targetEntities = MxDataUtility.TryGetValueFromDictionary(Of List(Of Long))(dictionary, "TargetEntities", Nothing)
            _text = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Text", String.Empty)
            _category = MxDataUtility.TryGetValueFromDictionary(Of MessageCategory)(dictionary, "Category", CType((MessageCategory.News), MessageCategory))
            _visibility = MxDataUtility.TryGetValueFromDictionary(Of MessageVisibility)(dictionary, "Visibility", CType((MessageVisibility.AboveStore), MessageVisibility))
            _messageDisplayTimes = MxDataUtility.TryGetValueFromDictionary(Of MessageTimeRangeCollection)(dictionary, "MessageDisplayTimes", Nothing)
        End Sub

        Private Sub NewExtended()
            _messageDisplayTimes = New MessageTimeRangeCollection
        End Sub

        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The dictionary is built once per cache lifetime and returned by reference; a
                ' later setter replaces it, so a dictionary obtained earlier keeps the old values.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Id", _id)
                    _items.Add("ExpiryUnit", _expiryUnit)
                    _items.Add("ExpiryInterval", _expiryInterval)
                    _items.Add("Created", _created)
                    _items.Add("TargetEntities", _targetEntities)
                    _items.Add("Text", _text)
                    _items.Add("Category", _category)
                    _items.Add("Visibility", _visibility)
                    _items.Add("MessageDisplayTimes", _messageDisplayTimes)
                End If

                Return _items
            End Get
        End Property

        Public Shared ReadOnly Property Empty() As DashboardMessage
            Get
                ' The first access builds the instance and later accesses reuse it. Because it
                ' starts from the parameterless constructor, the final MessageDisplayTimes =
                ' Nothing discards the collection that constructor created.
                If _empty Is Nothing Then
                    _empty = New DashboardMessage
                    With _empty
                        .Id = String.Empty
                        .ExpiryUnit = Integer.MinValue
                        .ExpiryInterval = TimeUnit.Hour
                        .Created = MxConstants.DATETIME_NULL
                        .TargetEntities = Nothing
                        .Text = String.Empty
                        .Category = MessageCategory.News
                        .Visibility = MessageVisibility.AboveStore
                        .MessageDisplayTimes = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call, in a fixed order; a name that matches no public
        ''' property adds Nothing, since GetProperty returns Nothing then.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim col As New PropertyInfoCollection
            With GetType(DashboardMessage)
                col.Add(.GetProperty("Id"))
                col.Add(.GetProperty("ExpiryUnit"))
                col.Add(.GetProperty("ExpiryInterval"))
                col.Add(.GetProperty("Created"))
                col.Add(.GetProperty("TargetEntities"))
                col.Add(.GetProperty("Text"))
                col.Add(.GetProperty("Category"))
                col.Add(.GetProperty("Visibility"))
                col.Add(.GetProperty("MessageDisplayTimes"))
            End With

            Return col
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' The reader view uses exactly the property list from PropertyInformation.
            Return DashboardMessage.PropertyInformation
        End Function

        ''' <summary>
        ''' DashboardMessageCollection keys items by this value, so two messages with the same Id
        ''' cannot share a collection. Id must not change while the message is in one, or keyed
        ''' lookups no longer find it.
        ''' </summary>
        Public ReadOnly Property Key() As String
            Get
                Return Id
            End Get
        End Property

    End Class

End Namespace
