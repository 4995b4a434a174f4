' Holds one server request record as eighteen named values: an optional numeric id, a request id,
' two dates, ten string parameters, a status, an entity id and two session-user strings. An
' instance can be built empty, from explicit values, from the current row of a data reader, from a
' dictionary keyed by column name, or by copying another instance. Property setters raise a change
' notification only when a value really changes, and they clear the cached name-to-value
' dictionary that Items builds on demand. ServerRequestList reads every row of a reader into
' instances and can turn itself back into a data reader or a deep copy.
Imports Brinofen.Common.Domain

Namespace BaseSystem.ServerManager

    ''' <summary>
    ''' Serializable lets instances, with all backing fields including the cached Items dictionary,
    ''' go through binary serialization; the shared Empty instance is a static field and is not part
    ''' of any instance's serialized state.
    ''' </summary>
    <Serializable()> _
    Public Class ServerRequest
        Inherits EntityBase

#Region " Class Member Declarations "
        ''' <summary>
        ''' Cached snapshot built on first read of Items. Each property setter sets it
        ''' to Nothing when a value changes, so the next read rebuilds it from the fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' DebuggerBrowsable Never hides each backing field in debugger views so only the public
        ''' properties show; it has no effect at run time.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _serverRequestID As Nullable(Of Long)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _requestID, _sessionUserID, _sessionUserName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _requestTime, _processDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _parameter1, _parameter2, _parameter3, _parameter4, _parameter5 As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _parameter6, _parameter7, _parameter8, _parameter9, _parameter10 As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _requestStatus As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
#End Region

#Region " Public Properties "
        Public Overridable Property ServerRequestID() As Nullable(Of Long)
            Get
                Return _serverRequestID
            End Get
            Set(ByVal Value As Nullable(Of Long))
                ' Raises the change only when the two values differ, counting Nothing as a
                ' distinct value. Nothing to 5 or 5 to Nothing raises it, 5 to 5 or Nothing to
                ' Nothing does not. A change also drops the cached Items dictionary.
                If (_serverRequestID.HasValue = True Or Value.HasValue = True) AndAlso _
                 (_serverRequestID.HasValue = False OrElse Value.HasValue = False OrElse Not _serverRequestID.Value = Value.GetValueOrDefault()) Then
                    _serverRequestID = Value
                    _items = Nothing
                    OnPropertyChanged("ServerRequestID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The change test covers three cases: Nothing to a value, a value to a different value,
        ''' and a value to Nothing.
        ''' </summary>
        Public Overridable Property RequestID() As String
            Get
                Return _requestID
            End Get
            Set(ByVal Value As String)
                ' With old Nothing and new "A" the first clause is true; with "A" to "A" Equals is
                ' true and nothing happens; with "A" to Nothing the third clause is true.
                ' String.Equals is ordinal and case-sensitive, so "a" to "A" counts as a change.
                If _requestID Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _requestID.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _RequestID Is Nothing) Then
                    _requestID = Value
                    _items = Nothing
                    ' The field and the cache are updated before the event, so a handler reading
                    ' RequestID or Items already sees the new value.
                    OnPropertyChanged("RequestID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the same three-clause test as the string setters, but on a Date.
        ''' </summary>
        Public Overridable Property RequestTime() As Date
            Get
                Return _requestTime
            End Get
            Set(ByVal Value As Date)
                ' A boxed Date is never Nothing, so the first and third clauses are always false
                ' and the test reduces to Not Equals; setting the stored date again raises
                ' nothing, while any tick of difference raises the change.
                If CObj(_requestTime) Is Nothing And Not CObj(Value) Is Nothing OrElse _
                   (Not CObj(Value) Is Nothing AndAlso Not _requestTime.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso Not CObj(_RequestTime) Is Nothing) Then
                    _requestTime = Value
                    _items = Nothing
                    OnPropertyChanged("RequestTime")
                End If
            End Set
        End Property
 
        ''' <summary>
        ''' Parameter1 through Parameter10 all follow the RequestID rule: Nothing and String.Empty
        ''' are distinct, comparison is case-sensitive, and each change clears the Items cache.
        ''' </summary>
        Public Overridable Property Parameter1() As String
            Get
                Return _parameter1
            End Get
            Set(ByVal Value As String)
                If _parameter1 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter1.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter1 Is Nothing) Then
                    _parameter1 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter1")
                End If
            End Set
        End Property

        Public Overridable Property Parameter2() As String
            Get
                Return _parameter2
            End Get
            Set(ByVal Value As String)
                If _parameter2 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter2.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter2 Is Nothing) Then
                    _parameter2 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter2")
                End If
            End Set
        End Property

        Public Overridable Property Parameter3() As String
            Get
                Return _parameter3
            End Get
            Set(ByVal Value As String)
                If _parameter3 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter3.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter3 Is Nothing) Then
                    _parameter3 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter3")
                End If
            End Set
        End Property

        Public Overridable Property Parameter4() As String
            Get
                Return _parameter4
            End Get
            Set(ByVal Value As String)
                If _parameter4 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter4.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter4 Is Nothing) Then
                    _parameter4 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter4")
                End If
            End Set
        End Property

        Public Overridable Property Parameter5() As String
            Get
                Return _parameter5
            End Get
            Set(ByVal Value As String)
                If _parameter5 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter5.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter5 Is Nothing) Then
                    _parameter5 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter5")
                End If
            End Set
        End Property

        Public Overridable Property Parameter6() As String
            Get
                Return _parameter6
            End Get
            Set(ByVal Value As String)
                If _parameter6 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter6.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter6 Is Nothing) Then
                    _parameter6 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter6")
                End If
            End Set
        End Property

        Public Overridable Property Parameter7() As String
            Get
                Return _parameter7
            End Get
            Set(ByVal Value As String)
                If _parameter7 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter7.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter7 Is Nothing) Then
                    _parameter7 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter7")
                End If
            End Set
        End Property

        Public Overridable Property Parameter8() As String
            Get
                Return _parameter8
            End Get
            Set(ByVal Value As String)
                If _parameter8 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter8.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter8 Is Nothing) Then
                    _parameter8 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter8")
                End If
            End Set
        End Property

        Public Overridable Property Parameter9() As String
            Get
                Return _parameter9
            End Get
            Set(ByVal Value As String)
                If _parameter9 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter9.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter9 Is Nothing) Then
                    _parameter9 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter9")
                End If
            End Set
        End Property

        Public Overridable Property Parameter10() As String
            Get
                Return _parameter10
            End Get
            Set(ByVal Value As String)
                If _parameter10 Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _parameter10.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _Parameter10 Is Nothing) Then
                    _parameter10 = Value
                    _items = Nothing
                    OnPropertyChanged("Parameter10")
                End If
            End Set
        End Property

        ''' <summary>
        ''' As with the Date setters, boxing an Integer never gives Nothing, so only a different
        ''' number raises the change; for example 0 to 3 raises it and 3 to 3 does not.
        ''' </summary>
        Public Overridable Property RequestStatus() As Integer
            Get
                Return _requestStatus
            End Get
            Set(ByVal Value As Integer)
                If CObj(_requestStatus) Is Nothing And Not CObj(Value) Is Nothing OrElse _
                   (Not CObj(Value) Is Nothing AndAlso Not _requestStatus.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso Not CObj(_RequestStatus) Is Nothing) Then
                    _requestStatus = Value
                    _items = Nothing
                    OnPropertyChanged("RequestStatus")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same reduction to Not Equals as RequestStatus, comparing Long values.
        ''' </summary>
        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal Value As Long)
                If CObj(_entityID) Is Nothing And Not CObj(Value) Is Nothing OrElse _
                   (Not CObj(Value) Is Nothing AndAlso Not _entityID.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso Not CObj(_EntityID) Is Nothing) Then
                    _entityID = Value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same reduction as RequestTime; ProcessDate and RequestTime are compared independently.
        ''' </summary>
        Public Overridable Property ProcessDate() As Date
            Get
                Return _processDate
            End Get
            Set(ByVal Value As Date)
                If CObj(_processDate) Is Nothing And Not CObj(Value) Is Nothing OrElse _
                   (Not CObj(Value) Is Nothing AndAlso Not _processDate.Equals(Value)) OrElse _
                   (CObj(Value) Is Nothing AndAlso Not CObj(_ProcessDate) Is Nothing) Then
                    _processDate = Value
                    _items = Nothing
                    OnPropertyChanged("ProcessDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The session-user strings use the same Nothing-aware, case-sensitive test as RequestID.
        ''' </summary>
        Public Overridable Property SessionUserID() As String
            Get
                Return _sessionUserID
            End Get
            Set(ByVal Value As String)
                If _sessionUserID Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _sessionUserID.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _SessionUserID Is Nothing) Then
                    _sessionUserID = Value
                    _items = Nothing
                    OnPropertyChanged("SessionUserID")
                End If
            End Set
        End Property

        Public Overridable Property SessionUserName() As String
            Get
                Return _sessionUserName
            End Get
            Set(ByVal Value As String)
                If _sessionUserName Is Nothing And Not Value Is Nothing OrElse _
                   (Not Value Is Nothing AndAlso Not _sessionUserName.Equals(Value)) OrElse _
                   (Value Is Nothing AndAlso Not _SessionUserName Is Nothing) Then
                    _sessionUserName = Value
                    _items = Nothing
                    OnPropertyChanged("SessionUserName")
                End If
            End Set
        End Property

#End Region

#Region " Constructors "
        ''' <summary>
        ''' Leaves every field at its language default: no id value, Nothing strings, the Date
        ''' default, and 0 for status and entity id. These differ from Empty, which uses
        ''' String.Empty and the MinValue sentinels.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Writes the backing fields directly, so no change events are raised; the Items cache is
        ''' still Nothing on a new instance and is built on first read.
        ''' </summary>
        Public Sub New(ByVal serverRequestID As Nullable(Of Long), ByVal requestID As String, ByVal requestTime As Date, _
        ByVal parameter1 As String, ByVal parameter2 As String, ByVal parameter3 As String, ByVal parameter4 As String, _
        ByVal parameter5 As String, ByVal parameter6 As String, ByVal parameter7 As String, ByVal parameter8 As String, _
        ByVal parameter9 As String, ByVal parameter10 As String, ByVal requestStatus As Integer, ByVal entityID As Long, _
        ByVal processDate As Date, ByVal sessionUserID As String, ByVal sessionUserName As String)

            _serverRequestID = serverRequestID
            _requestID = requestID
            _requestTime = requestTime
            _parameter1 = parameter1
            _parameter2 = parameter2
            _parameter3 = parameter3
            _parameter4 = parameter4
            _parameter5 = parameter5
            _parameter6 = parameter6
            _parameter7 = parameter7
            _parameter8 = parameter8
            _parameter9 = parameter9
            _parameter10 = parameter10
            _requestStatus = requestStatus
            _entityID = entityID
            _processDate = processDate
            _sessionUserID = sessionUserID
            _sessionUserName = sessionUserName
        End Sub

        ''' <summary>
        ''' Closes the reader after reading one row. A caller reading several rows must use the
        ''' two-argument form with False, as ServerRequestList does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the row the reader is already positioned on. It never calls Read, so the
        ''' caller must have advanced the reader first. Fields are assigned directly, without setter
        ''' events.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each column is fetched by name with a typed fallback argument: Nothing for the id
            ' and strings, DATETIME_NULL for dates, and MinValue for the two integers.
            _serverRequestID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "ServerRequestID", Nothing)
            _requestID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "RequestID", Nothing)
            _requestTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Date)(reader, "RequestTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _parameter1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter1", Nothing)
            _parameter2 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter2", Nothing)
            _parameter3 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter3", Nothing)
            _parameter4 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter4", Nothing)
            _parameter5 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter5", Nothing)
            _parameter6 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter6", Nothing)
            _parameter7 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter7", Nothing)
            _parameter8 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter8", Nothing)
            _parameter9 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter9", Nothing)
            _parameter10 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Parameter10", Nothing)
            _requestStatus = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "RequestStatus", Integer.MinValue)
            _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            _processDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Date)(reader, "ProcessDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _sessionUserID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SessionUserID", Nothing)
            _sessionUserName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SessionUserName", Nothing)
            ' Closing happens after all eighteen values are copied, so no field reads from a
            ' closed reader.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Looks up the same eighteen keys as the reader constructor, but passes String.Empty
        ''' rather than Nothing as the fallback for string keys; the two paths can therefore yield
        ''' different string values for the same missing data.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _serverRequestID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "ServerRequestID", Nothing)
            _requestID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "RequestID", String.Empty)
            _requestTime = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "RequestTime", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _parameter1 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter1", String.Empty)
            _parameter2 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter2", String.Empty)
            _parameter3 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter3", String.Empty)
            _parameter4 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter4", String.Empty)
            _parameter5 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter5", String.Empty)
            _parameter6 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter6", String.Empty)
            _parameter7 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter7", String.Empty)
            _parameter8 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter8", String.Empty)
            _parameter9 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter9", String.Empty)
            _parameter10 = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Parameter10", String.Empty)
            _requestStatus = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "RequestStatus", Integer.MinValue)
            _entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            _processDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "ProcessDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _sessionUserID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SessionUserID", String.Empty)
            _sessionUserName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SessionUserName", String.Empty)
        End Sub

        ''' <summary>
        ''' Copies through the property setters, not the fields, so change events fire on the new
        ''' instance for each value that differs from its defaults. For example, a source
        ''' RequestStatus of 3 raises RequestStatus, while a Nothing Parameter1 raises nothing.
        ''' Passing Nothing as source throws NullReferenceException on the first read.
        ''' </summary>
        Public Sub New(ByVal source As ServerRequest)
            Me.ServerRequestID = source.ServerRequestID
            Me.RequestID = source.RequestID
            Me.RequestTime = source.RequestTime
            Me.Parameter1 = source.Parameter1
            Me.Parameter2 = source.Parameter2
            Me.Parameter3 = source.Parameter3
            Me.Parameter4 = source.Parameter4
            Me.Parameter5 = source.Parameter5
            Me.Parameter6 = source.Parameter6
            Me.Parameter7 = source.Parameter7
            Me.Parameter8 = source.Parameter8
            Me.Parameter9 = source.Parameter9
            Me.Parameter10 = source.Parameter10
            Me.RequestStatus = source.RequestStatus
            Me.EntityID = source.EntityID
            Me.ProcessDate = source.ProcessDate
            Me.SessionUserID = source.SessionUserID
            Me.SessionUserName = source.SessionUserName
        End Sub
#End Region

#Region " Public Overridable Functions "
        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML serialization, since it only mirrors
        ''' the fields.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The cache is rebuilt only when a setter has cleared it or on the first read, so
                ' repeated reads between changes return the same instance.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' A Nullable(Of Long) with no value boxes to Nothing, so the dictionary holds
                    ' Nothing here, not a Long.
                    _items.Add("ServerRequestID", _serverRequestID)
                    _items.Add("RequestID", _requestID)
                    ' Value-type fields are boxed at build time. The entry is a snapshot and does
                    ' not follow later direct field writes made by the constructors.
                    _items.Add("RequestTime", _requestTime)
                    _items.Add("Parameter1", _parameter1)
                    _items.Add("Parameter2", _parameter2)
                    _items.Add("Parameter3", _parameter3)
                    _items.Add("Parameter4", _parameter4)
                    _items.Add("Parameter5", _parameter5)
                    _items.Add("Parameter6", _parameter6)
                    _items.Add("Parameter7", _parameter7)
                    _items.Add("Parameter8", _parameter8)
                    _items.Add("Parameter9", _parameter9)
                    _items.Add("Parameter10", _parameter10)
                    _items.Add("RequestStatus", _requestStatus)
                    _items.Add("EntityID", _entityID)
                    _items.Add("ProcessDate", _processDate)
                    _items.Add("SessionUserID", _sessionUserID)
                    _items.Add("SessionUserName", _sessionUserName)
                End If
                ' Edits made to the returned dictionary do not reach the fields and are discarded
                ' the next time a setter clears the cache.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Backs Empty; holds the single shared instance once it has been created.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ServerRequest

        ''' <summary>
        ''' Every caller gets the same object, so a property change made through Empty is seen by
        ''' all later users of Empty.
        ''' </summary>
        Public Overloads Shared ReadOnly Property Empty() As ServerRequest
            Get
                ' Built lazily on first access. Without locking, two threads reaching this check
                ' at the same moment can each create an instance, and the later assignment is the
                ' one kept.
                If _empty Is Nothing Then
                    _empty = New ServerRequest()
                    With _empty
                        ' On a new instance the id already has no value, so this assignment raises
                        ' no event. The following string assignments go from Nothing to
                        ' String.Empty and each raises a change.
                        .ServerRequestID = Nothing
                        .RequestID = String.Empty
                        .RequestTime = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .Parameter1 = String.Empty
                        .Parameter2 = String.Empty
                        .Parameter3 = String.Empty
                        .Parameter4 = String.Empty
                        .Parameter5 = String.Empty
                        .Parameter6 = String.Empty
                        .Parameter7 = String.Empty
                        .Parameter8 = String.Empty
                        .Parameter9 = String.Empty
                        .Parameter10 = String.Empty
                        ' Matches the fallbacks used by the reader and dictionary constructors, so
                        ' Empty compares equal field by field to a record loaded with every column
                        ' missing.
                        .RequestStatus = Integer.MinValue
                        .EntityID = Long.MinValue
                        .ProcessDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .SessionUserID = String.Empty
                        .SessionUserName = String.Empty
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Returns reflection metadata for the eighteen public properties, in the same order as the
        ''' Items keys; the same ordered list is passed to the data reader that CreateReader builds.
        ''' </summary>
        Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim returnItems As New RENVATEC.Utilities.PropertyInfoCollection()
            Dim objType As Type = GetType(ServerRequest)
            ' GetProperty returns Nothing if a name here no longer matches a public property, so
            ' these strings must track the property declarations.
            returnItems.Add(objType.GetProperty("ServerRequestID"))
            returnItems.Add(objType.GetProperty("RequestID"))
            returnItems.Add(objType.GetProperty("RequestTime"))
            returnItems.Add(objType.GetProperty("Parameter1"))
            returnItems.Add(objType.GetProperty("Parameter2"))
            returnItems.Add(objType.GetProperty("Parameter3"))
            returnItems.Add(objType.GetProperty("Parameter4"))
            returnItems.Add(objType.GetProperty("Parameter5"))
            returnItems.Add(objType.GetProperty("Parameter6"))
            returnItems.Add(objType.GetProperty("Parameter7"))
            returnItems.Add(objType.GetProperty("Parameter8"))
            returnItems.Add(objType.GetProperty("Parameter9"))
            returnItems.Add(objType.GetProperty("Parameter10"))
            returnItems.Add(objType.GetProperty("RequestStatus"))
            returnItems.Add(objType.GetProperty("EntityID"))
            returnItems.Add(objType.GetProperty("ProcessDate"))
            returnItems.Add(objType.GetProperty("SessionUserID"))
            returnItems.Add(objType.GetProperty("SessionUserName"))
            Return returnItems
        End Function

        ''' <summary>
        ''' Simply delegates, so the data reader sees exactly the properties and order of
        ''' PropertyInformation.
        ''' </summary>
        Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region
    End Class '----End Class ServerRequest

    '''***************************************************************************
    ''' <summary>
    ''' Summary for ServerRequestList
    ''' </summary>
    '''***************************************************************************
    <Serializable()> _
     Public Class ServerRequestList
        Inherits List(Of ServerRequest)

#Region " Constructors "
        ''' <summary>
        ''' Creates an empty list; items are added with the inherited List methods.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Reads all rows and then closes the reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Consumes the reader from its current position to the end, building one ServerRequest per
        ''' row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            While reader.Read
                ' Passes False so the per-row constructor leaves the reader open; with True the
                ' reader would be closed after the first row and the next Read would fail.
                Me.Add(New ServerRequest(reader, False))
            End While
            ' Skips Close when the reader is already closed, and leaves an open reader to the
            ' caller when closeAfterRead is False.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Sub
#End Region

#Region " Public Overridable Functions "
        ''' <summary>
        ''' ToArray takes a snapshot of the current elements. The new list holds the same
        ''' ServerRequest objects typed as EntityBase, so changes made through either list affect
        ''' the same instances.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray())
        End Function

        ''' <summary>
        ''' Exposes this list as a data reader whose columns come from ReaderPropertyInformation.
        ''' </summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ServerRequest)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ServerRequest)(Me, ServerRequest.ReaderPropertyInformation())
        End Function

        ''' <summary>
        ''' Builds each element with the copy constructor, so the returned list holds new
        ''' ServerRequest objects and changing them leaves the originals untouched.
        ''' </summary>
        Public Function Copy() As ServerRequestList
            Dim returnList As New ServerRequestList()
            For Each item As ServerRequest In Me
                ' A Nothing element in this list makes the copy constructor throw, which stops the
                ' whole copy.
                returnList.Add(New ServerRequest(item))
            Next
            Return returnList
        End Function
#End Region
    End Class
End Namespace
