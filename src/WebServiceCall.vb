' Holds one audit record of a web service call: the service number, caller name, source address,
' time, method, five numbered parameters, an overflow parameter field and an optional method
' group. Records are filled from the full constructor, a data reader row, a dictionary keyed by
' column name, or individual setters. A setter writes, clears the cached Items dictionary and
' raises OnPropertyChanged only when the value differs from the current one.
' ConfigurationSettingCacheFactory reads configuration rows into one ConfigurationSettingCache: an
' EntityId of 0 sets the global value and type, and any other id becomes a per-entity exception.
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports System.IO
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.ComponentModel

<Serializable()> _
Public Class WebServiceCall
    Inherits EntityBase


    ''' <summary>
    ''' WebServiceId is stored as a plain Integer, so these members are matched by their numbers, 1
    ''' through 12. The setter and loaders do not check that the value is one of them.
    ''' </summary>
    <Serializable()> _
    Public Enum WebServices As Integer
        EOMService = 1
        GiftCardService = 2
        DalsavexCardImportService = 3
        StockCountService = 4
        AttendanceService = 5
        EmployeeService = 6
        TormenexUkImportService = 7
        CustomerService = 8
        LoyaltyService = 9
        MobileService = 10
        CommonService = 11
        InternalService = 12
    End Enum

    ''' <summary>
    ''' Enum value to indicate the webservice call's log lifetime
    ''' </summary>
    <Serializable()> _
    Public Enum LogLifeTimeEnum As Byte
        [Short] = 1
        Medium = 2
        [Long] = 3
    End Enum

    ''' <summary>
    ''' Lazily built column-to-value dictionary. Nothing means it must be rebuilt; each setter
    ''' resets it when its value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Maps a zero-based index onto the numbered properties, for example i = 2 sets Parameter3. Any
    ''' other index, including negatives and 5, throws ArgumentException, and ParameterOthers cannot
    ''' be set this way. Writes go through the setters, so a changed value clears Items and raises
    ''' change notification.
    ''' </summary>
    Public Sub SetParameter(i As Integer, value As String)
        Select Case i
            Case 0
                Parameter1 = value
            Case 1
                Parameter2 = value
            Case 2
                Parameter3 = value
            Case 3
                Parameter4 = value
            Case 4
                Parameter5 = value
            Case Else
                Throw New ArgumentException(String.Format("Invalid parameter number {0}", i))
        End Select
    End Sub

#Region "Properties"
    Private _webServiceCallId As Nullable(Of Long)
    Public Overridable Property WebServiceCallId() As Nullable(Of Long)
        Get
            Return _webServiceCallId
        End Get
        Set(ByVal value As Nullable(Of Long))
            ' Counts as a change when moving from no value to a value, or when a value exists and
            ' differs. Setting Nothing over 7 passes because Equals with a boxed empty Nullable is
            ' False. Setting 7 over 7, or Nothing over Nothing, does nothing.
            If (Not _webServiceCallId.HasValue AndAlso value.HasValue) OrElse (_webServiceCallId.HasValue AndAlso Not _webServiceCallId.Value.Equals(value)) Then
                _webServiceCallId = value
                _items = Nothing
                OnPropertyChanged("WebServiceCallId")
            End If
        End Set
    End Property

    Private _webServiceId As Integer
    Public Overridable Property WebServiceId() As Integer
        Get
            Return _webServiceId
        End Get
        Set(ByVal value As Integer)
            ' Integer is a value type, so CObj never yields Nothing and the test reduces to
            ' whether the new number differs. Assigning the current value raises no notification.
            If (CObj(_webServiceId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _webServiceId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_webServiceId) IsNot Nothing)) Then
                _webServiceId = value
                _items = Nothing
                OnPropertyChanged("WebServiceId")
            End If
        End Set
    End Property

    Private _userName As String
    Public Overridable Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            ' Null-aware comparison: Nothing to text, text to Nothing, or differing text all count
            ' as changes. String.Equals is ordinal and case-sensitive, so "abc" to "ABC" raises
            ' UserName.
            If (_userName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _userName.Equals(value)) OrElse (value Is Nothing AndAlso _userName IsNot Nothing)) Then
                _userName = value
                _items = Nothing
                OnPropertyChanged("UserName")
            End If
        End Set
    End Property

    Private _sourceIP As String
    Public Overridable Property SourceIP() As String
        Get
            Return _sourceIP
        End Get
        Set(ByVal value As String)
            If (_sourceIP Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _sourceIP.Equals(value)) OrElse (value Is Nothing AndAlso _sourceIP IsNot Nothing)) Then
                _sourceIP = value
                _items = Nothing
                OnPropertyChanged("SourceIP")
            End If
        End Set
    End Property

    Private _auditDateTime As DateTime
    Public Overridable Property AuditDateTime() As DateTime
        Get
            Return _auditDateTime
        End Get
        Set(ByVal value As DateTime)
            ' As with WebServiceId, the Nothing checks never apply to a DateTime. DateTime.Equals
            ' compares ticks only, so a value that differs only in Kind is not treated as a
            ' change.
            If (CObj(_auditDateTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _auditDateTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_auditDateTime) IsNot Nothing)) Then
                _auditDateTime = value
                _items = Nothing
                OnPropertyChanged("AuditDateTime")
            End If
        End Set
    End Property

    Private _method As String
    Public Overridable Property Method() As String
        Get
            Return _method
        End Get
        Set(ByVal value As String)
            If (_method Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _method.Equals(value)) OrElse (value Is Nothing AndAlso _method IsNot Nothing)) Then
                _method = value
                _items = Nothing
                OnPropertyChanged("Method")
            End If
        End Set
    End Property

    Private _parameter1 As String
    Public Overridable Property Parameter1() As String
        Get
            Return _parameter1
        End Get
        Set(ByVal value As String)
            If (_parameter1 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _parameter1.Equals(value)) OrElse (value Is Nothing AndAlso _parameter1 IsNot Nothing)) Then
                _parameter1 = value
                _items = Nothing
                OnPropertyChanged("Parameter1")
            End If
        End Set
    End Property

    Private _parameter2 As String
    Public Overridable Property Parameter2() As String
        Get
            Return _parameter2
        End Get
        Set(ByVal value As String)
            If (_parameter2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _parameter2.Equals(value)) OrElse (value Is Nothing AndAlso _parameter2 IsNot Nothing)) Then
                _parameter2 = value
                _items = Nothing
                OnPropertyChanged("Parameter2")
            End If
        End Set
    End Property

    Private _parameter3 As String
    Public Overridable Property Parameter3() As String
        Get
            Return _parameter3
        End Get
        Set(ByVal value As String)
            If (_parameter3 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _parameter3.Equals(value)) OrElse (value Is Nothing AndAlso _parameter3 IsNot Nothing)) Then
                _parameter3 = value
                _items = Nothing
                OnPropertyChanged("Parameter3")
            End If
        End Set
    End Property

    Private _parameter4 As String
    Public Overridable Property Parameter4() As String
        Get
            Return _parameter4
        End Get
        Set(ByVal value As String)
            If (_parameter4 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _parameter4.Equals(value)) OrElse (value Is Nothing AndAlso _parameter4 IsNot Nothing)) Then
                _parameter4 = value
                _items = Nothing
                OnPropertyChanged("Parameter4")
            End If
        End Set
    End Property

    Private _parameter5 As String
    Public Overridable Property Parameter5() As String
        Get
            Return _parameter5
        End Get
        Set(ByVal value As String)
            If (_parameter5 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _parameter5.Equals(value)) OrElse (value Is Nothing AndAlso _parameter5 IsNot Nothing)) Then
                _parameter5 = value
                _items = Nothing
                OnPropertyChanged("Parameter5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same null-aware string rule as the numbered parameters. This field holds whatever does not
    ''' fit in Parameter1 to Parameter5.
    ''' </summary>
    Private _parameterOthers As String
    Public Overridable Property ParameterOthers() As String
        Get
            Return _parameterOthers
        End Get
        Set(ByVal value As String)
            If (_parameterOthers Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _parameterOthers.Equals(value)) OrElse (value Is Nothing AndAlso _parameterOthers IsNot Nothing)) Then
                _parameterOthers = value
                _items = Nothing
                OnPropertyChanged("ParameterOthers")
            End If
        End Set
    End Property

    Private _methodGroup As Nullable(Of Byte)
    Public Overridable Property MethodGroup() As Nullable(Of Byte)
        Get
            Return _methodGroup
        End Get
        Set(ByVal value As Nullable(Of Byte))
            ' Same Nullable change rule as WebServiceCallId. Clearing an existing group to Nothing
            ' counts as a change, and Nothing over Nothing does not.
            If (Not _methodGroup.HasValue AndAlso value.HasValue) OrElse (_methodGroup.HasValue AndAlso Not _methodGroup.Value.Equals(value)) Then
                _methodGroup = value
                _items = Nothing
                OnPropertyChanged("MethodGroup")
            End If
        End Set
    End Property
#End Region

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnPropertyChanged is raised and _items is not touched.
    ''' That is correct only because a new instance has no cache yet.
    ''' </summary>
    Public Sub New(ByVal webServiceCallId As Nullable(Of Long), ByVal webServiceId As Integer, ByVal userName As String, ByVal sourceIP As String, ByVal auditDateTime As DateTime, ByVal method As String, ByVal parameter1 As String, ByVal parameter2 As String, ByVal parameter3 As String, ByVal parameter4 As String, ByVal parameter5 As String, ByVal parameterOthers As String, ByVal methodGroup As Nullable(Of Byte))
        _webServiceCallId = webServiceCallId
        _webServiceId = webServiceId
        _userName = userName
        _sourceIP = sourceIP
        _auditDateTime = auditDateTime
        _method = method
        _parameter1 = parameter1
        _parameter2 = parameter2
        _parameter3 = parameter3
        _parameter4 = parameter4
        _parameter5 = parameter5
        _parameterOthers = parameterOthers
        _methodGroup = methodGroup
    End Sub

    ''' <summary>
    ''' Defaults closeAfterRead to True, so this overload reads one row and closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row without calling Read. The fallbacks are Nothing for strings and
    ''' nullables, 0 for WebServiceId and MxConstants.DATETIME_NULL for AuditDateTime. Callers
    ''' loading several rows must pass False, or the reader is closed after the first.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)


        _webServiceCallId = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "WebServiceCallId", Nothing)
        _webServiceId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "WebServiceId", 0)
        _userName = DataHelper.TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
        _sourceIP = DataHelper.TryGetValueFromReader(Of String)(reader, "SourceIP", Nothing)
        _auditDateTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "AuditDateTime", MxConstants.DATETIME_NULL)
        _method = DataHelper.TryGetValueFromReader(Of String)(reader, "Method", Nothing)
        _parameter1 = DataHelper.TryGetValueFromReader(Of String)(reader, "Parameter1", Nothing)
        _parameter2 = DataHelper.TryGetValueFromReader(Of String)(reader, "Parameter2", Nothing)
        _parameter3 = DataHelper.TryGetValueFromReader(Of String)(reader, "Parameter3", Nothing)
        _parameter4 = DataHelper.TryGetValueFromReader(Of String)(reader, "Parameter4", Nothing)
        _parameter5 = DataHelper.TryGetValueFromReader(Of String)(reader, "Parameter5", Nothing)
        _parameterOthers = DataHelper.TryGetValueFromReader(Of String)(reader, "ParameterOthers", Nothing)
        _methodGroup = DataHelper.TryGetValueFromReader(Of Nullable(Of Byte))(reader, "MethodGroup", Nothing)

        ' close the reader
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Missing string keys become String.Empty here, while the reader constructor uses Nothing. A
    ''' record loaded one way can therefore differ from the same data loaded the other way.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _webServiceCallId = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "WebServiceCallId", Nothing)
        _webServiceId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "WebServiceId", 0)
        _userName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        _sourceIP = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SourceIP", String.Empty)
        _auditDateTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "AuditDateTime", MxConstants.DATETIME_NULL)
        _method = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Method", String.Empty)
        _parameter1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Parameter1", String.Empty)
        _parameter2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Parameter2", String.Empty)
        _parameter3 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Parameter3", String.Empty)
        _parameter4 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Parameter4", String.Empty)
        _parameter5 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Parameter5", String.Empty)
        _parameterOthers = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ParameterOthers", String.Empty)
        _methodGroup = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Byte))(dictionary, "MethodGroup", Nothing)
    End Sub

    ''' <summary>
    ''' XmlIgnore keeps this derived view out of XML output. Nullable fields without a value are
    ''' stored as Nothing, and keys match the column names the loaders read.
    ''' </summary>
    <XmlIgnore()>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("WebServiceCallId", _webServiceCallId)
                _items.Add("WebServiceId", _webServiceId)
                _items.Add("UserName", _userName)
                _items.Add("SourceIP", _sourceIP)
                _items.Add("AuditDateTime", _auditDateTime)
                _items.Add("Method", _method)
                _items.Add("Parameter1", _parameter1)
                _items.Add("Parameter2", _parameter2)
                _items.Add("Parameter3", _parameter3)
                _items.Add("Parameter4", _parameter4)
                _items.Add("Parameter5", _parameter5)
                _items.Add("ParameterOthers", _parameterOthers)
                _items.Add("MethodGroup", _methodGroup)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared sentinel built through the setters. On the fresh instance only the string fields and
    ''' AuditDateTime actually change and raise notifications. One instance is returned to every
    ''' caller, so it should not be modified.
    ''' </summary>
    Private Shared _empty As WebServiceCall
    Public Shared ReadOnly Property Empty() As WebServiceCall
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New WebServiceCall
                With emptyInstance
                    .WebServiceCallId = Nothing
                    .WebServiceId = 0
                    .UserName = String.Empty
                    .SourceIP = String.Empty
                    .AuditDateTime = MxConstants.DATETIME_NULL
                    .Method = String.Empty
                    .Parameter1 = String.Empty
                    .Parameter2 = String.Empty
                    .Parameter3 = String.Empty
                    .Parameter4 = String.Empty
                    .Parameter5 = String.Empty
                    .ParameterOthers = String.Empty
                    .MethodGroup = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Column order here drives any reader built from ReaderPropertyInformation. Each name must
    ''' match a property exactly, because GetProperty returns Nothing for a missing name.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim columns As New PropertyInfoCollection
        Dim objectType As Type = GetType(WebServiceCall)

        ' add columns to the collection
        columns.Add(objectType.GetProperty("WebServiceCallId"))
        columns.Add(objectType.GetProperty("WebServiceId"))
        columns.Add(objectType.GetProperty("UserName"))
        columns.Add(objectType.GetProperty("SourceIP"))
        columns.Add(objectType.GetProperty("AuditDateTime"))
        columns.Add(objectType.GetProperty("Method"))
        columns.Add(objectType.GetProperty("Parameter1"))
        columns.Add(objectType.GetProperty("Parameter2"))
        columns.Add(objectType.GetProperty("Parameter3"))
        columns.Add(objectType.GetProperty("Parameter4"))
        columns.Add(objectType.GetProperty("Parameter5"))
        columns.Add(objectType.GetProperty("ParameterOthers"))
        columns.Add(objectType.GetProperty("MethodGroup"))

        Return columns
    End Function

    ''' <summary>
    ''' Shares one column list with PropertyInformation so both describe the same properties in the
    ''' same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return WebServiceCall.PropertyInformation
    End Function

End Class

''' <summary>
''' Turns configuration rows for one setting into a single cached object holding a global value plus
''' per-entity overrides.
''' </summary>
Public Class ConfigurationSettingCacheFactory

    ''' <summary>
    ''' Convenience overload that closes the reader when done.
    ''' </summary>
    Public Shared Function Create(ByVal configurationEnum As ConfigurationEnum, ByVal reader As IDataReader) As ConfigurationSettingCache
        Return ConfigurationSettingCacheFactory.Create(configurationEnum, reader, True)
    End Function

    ''' <summary>
    ''' Returns Nothing if the reader has no rows, because the cache is only created on the first
    ''' row. Example: rows (0,"A", Type 2), (15,"B") and (15,"C") give Value "A", Type 2 and
    ''' Exceptions {15: "B"}, and the second id 15 only logs a warning. Several rows with id 0
    ''' overwrite each other without a warning.
    ''' </summary>
    Public Shared Function Create(ByVal configurationEnum As ConfigurationEnum, ByVal reader As IDataReader, ByVal closeAfterRead As Boolean) As ConfigurationSettingCache
        Dim cachedConfiguration As ConfigurationSettingCache = Nothing
        Try
            While reader.Read
                If cachedConfiguration Is Nothing Then
                    cachedConfiguration = New ConfigurationSettingCache
                    cachedConfiguration.Exceptions = New ThreadSafeDictionary(Of Long, String)
                End If

                ' An EntityId that yields the Long.MinValue fallback is not 0, so it is stored as
                ' an exception under that key.
                Dim entityId As Long = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
                Dim value As String = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Value", Nothing)

                ' create a global entry
                If entityId = 0 Then
                    ' The global row is the only one that supplies Type; exception rows keep just
                    ' their value.
                    cachedConfiguration.Value = value
                    cachedConfiguration.Type = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Type", Integer.MinValue)
                ElseIf Not cachedConfiguration.Exceptions.ContainsKey(entityId) Then
                    ' The first value seen for an entity wins. Later rows for the same id fall to
                    ' the warning branch and are ignored.
                    cachedConfiguration.Exceptions(entityId) = value
                Else
                    ' Logs the entity id, the enum name and its numeric value, then continues with
                    ' the next row instead of failing the load.
                    MxLogger.LogWarningToTrace("Invalid configuration data.  EntityId '{0}' is configured with two different configuration values for configuration enum ""{1}"" ({2})", entityId, configurationEnum.ToString(), CInt(configurationEnum))
                End If
            End While
        Finally
            ' Runs even if reading a row throws, and closes the reader only when asked and still
            ' open, so a caller passing False keeps control of it.
            If Not reader.IsClosed Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
        Return cachedConfiguration
    End Function
End Class
