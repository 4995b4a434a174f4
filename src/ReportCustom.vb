Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

''' <summary>
''' Holds one report record: a Long ID, six strings and a nullable ZoneID. Each setter acts only on
''' a real change, clears the cached Items dictionary and raises OnPropertyChanged.
''' </summary>
<Serializable()> _
Public Class ReportCustom
    Inherits EntityBase

#Region "ClassMembers"
    ''' <summary>
    ''' Long.MinValue is the value that Empty and the reader and dictionary fallbacks use for this
    ''' ID.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportCustomID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _callMethod As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customReportName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportVersion As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comments As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _defaultReportFormat As String
    ''' <summary>
    ''' Nullable, so the absence of a zone is stored as no value rather than a sentinel. The reader,
    ''' dictionary and Empty paths all fall back to no value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneID As System.Nullable(Of Integer)
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves the ID at 0, every string at Nothing and ZoneID with no value. This differs from
    ''' Empty, whose ID is Long.MinValue and whose strings are String.Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly and bypasses the setters, so no change event fires and no Items
    ''' cache exists yet.
    ''' </summary>
    Public Sub New( _
            ByVal reportCustomID As Long, _
            ByVal reportName As String, _
            ByVal callMethod As String, _
            ByVal customReportName As String, _
            ByVal reportVersion As String, _
            ByVal comments As String, _
            ByVal defaultReportFormat As String, _
            ByVal zoneID As System.Nullable(Of Integer))
        _reportCustomID = reportCustomID
        _reportName = reportName
        _callMethod = callMethod
        _customReportName = customReportName
        _reportVersion = reportVersion
        _comments = comments
        _defaultReportFormat = defaultReportFormat
        _zoneID = zoneID
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads only the current row and never calls Read. Passing True closes the reader after this
    ''' single row, so a caller looping over rows must pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _reportCustomID = DataHelper.TryGetValueFromReader(reader, "ReportCustomID", Long.MinValue)
        ' Missing strings fall back to Nothing here, but to String.Empty in the dictionary
        ' constructor.
        _reportName = DataHelper.TryGetValueFromReader(reader, "ReportName", CType(Nothing, String))
        _callMethod = DataHelper.TryGetValueFromReader(reader, "CallMethod", CType(Nothing, String))
        _customReportName = DataHelper.TryGetValueFromReader(reader, "CustomReportName", CType(Nothing, String))
        _reportVersion = DataHelper.TryGetValueFromReader(reader, "ReportVersion", CType(Nothing, String))
        _comments = DataHelper.TryGetValueFromReader(reader, "Comments", CType(Nothing, String))
        _defaultReportFormat = DataHelper.TryGetValueFromReader(reader, "DefaultReportFormat", CType(Nothing, String))
        ' The fallback is a nullable with no value, not Integer.MinValue as in MenuZoneExclusion.
        _zoneID = DataHelper.TryGetValueFromReader(reader, "ZoneID", CType(Nothing, System.Nullable(Of Integer)))

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same keys as the reader constructor. Strings fall back to String.Empty and ZoneID
    ''' falls back to no value.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _reportCustomID = DataHelper.TryGetValueFromDictionary(dictionary, "ReportCustomID", Long.MinValue)
        _reportName = DataHelper.TryGetValueFromDictionary(dictionary, "ReportName", String.Empty)
        _callMethod = DataHelper.TryGetValueFromDictionary(dictionary, "CallMethod", String.Empty)
        _customReportName = DataHelper.TryGetValueFromDictionary(dictionary, "CustomReportName", String.Empty)
        _reportVersion = DataHelper.TryGetValueFromDictionary(dictionary, "ReportVersion", String.Empty)
        _comments = DataHelper.TryGetValueFromDictionary(dictionary, "Comments", String.Empty)
        _defaultReportFormat = DataHelper.TryGetValueFromDictionary(dictionary, "DefaultReportFormat", String.Empty)
        _zoneID = DataHelper.TryGetValueFromDictionary(dictionary, "ZoneID", CType(Nothing, System.Nullable(Of Integer)))
    End Sub
#End Region

#Region "Properties"
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Built on first read. A ZoneID without a value boxes to Nothing, so the "ZoneID" key is still
    ''' present but holds Nothing. Because setters clear _items, the next read reflects the new
    ''' values.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("ReportCustomID", _reportCustomID)
                _items.Add("ReportName", _reportName)
                _items.Add("CallMethod", _callMethod)
                _items.Add("CustomReportName", _customReportName)
                _items.Add("ReportVersion", _reportVersion)
                _items.Add("Comments", _comments)
                _items.Add("DefaultReportFormat", _defaultReportFormat)
                _items.Add("ZoneID", _zoneID)
            End If

            Return _items
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ReportCustom
    ''' <summary>
    ''' Returns the same shared instance after the first call. Setting ZoneID to Nothing on the
    ''' fresh instance raises no event, since the field already has no value.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ReportCustom
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ReportCustom()
                With emptyInstance
                    .ReportCustomID = Long.MinValue
                    .ReportName = String.Empty
                    .CallMethod = String.Empty
                    .CustomReportName = String.Empty
                    .ReportVersion = String.Empty
                    .Comments = String.Empty
                    .DefaultReportFormat = String.Empty
                    .ZoneID = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
    Public Overridable Property ReportCustomID() As Long
        Get
            Return _reportCustomID
        End Get
        Set(ByVal value As Long)
            ' The ID is a Long, so CObj never yields Nothing and the test reduces to Not
            ' _reportCustomID.Equals(value). For example, 10 to 10 is ignored, while 10 to 11
            ' stores the value, clears _items and raises the event.
            If (CObj(_reportCustomID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _reportCustomID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_reportCustomID) Is Nothing) Then
                _reportCustomID = value
                _items = Nothing
                Me.OnPropertyChanged("ReportCustomID")
            End If
        End Set
    End Property
    Public Overridable Property ReportName() As String
        Get
            Return _reportName
        End Get
        Set(ByVal value As String)
            ' Handles Nothing on either side before Equals runs on the field. String.Equals is
            ' ordinal and case-sensitive, so "Sales" to "sales" counts as a change.
            If (_reportName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _reportName.Equals(value) OrElse value Is Nothing AndAlso Not _reportName Is Nothing) Then
                _reportName = value
                _items = Nothing
                Me.OnPropertyChanged("ReportName")
            End If
        End Set
    End Property
    Public Overridable Property CallMethod() As String
        Get
            Return _callMethod
        End Get
        Set(ByVal value As String)
            If (_callMethod Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _callMethod.Equals(value) OrElse value Is Nothing AndAlso Not _callMethod Is Nothing) Then
                _callMethod = value
                _items = Nothing
                Me.OnPropertyChanged("CallMethod")
            End If
        End Set
    End Property
    Public Overridable Property CustomReportName() As String
        Get
            Return _customReportName
        End Get
        Set(ByVal value As String)
            If (_customReportName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _customReportName.Equals(value) OrElse value Is Nothing AndAlso Not _customReportName Is Nothing) Then
                _customReportName = value
                _items = Nothing
                Me.OnPropertyChanged("CustomReportName")
            End If
        End Set
    End Property
    Public Overridable Property ReportVersion() As String
        Get
            Return _reportVersion
        End Get
        Set(ByVal value As String)
            If (_reportVersion Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _reportVersion.Equals(value) OrElse value Is Nothing AndAlso Not _reportVersion Is Nothing) Then
                _reportVersion = value
                _items = Nothing
                Me.OnPropertyChanged("ReportVersion")
            End If
        End Set
    End Property
    Public Overridable Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            If (_comments Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _comments.Equals(value) OrElse value Is Nothing AndAlso Not _comments Is Nothing) Then
                _comments = value
                _items = Nothing
                Me.OnPropertyChanged("Comments")
            End If
        End Set
    End Property
    Public Overridable Property DefaultReportFormat() As String
        Get
            Return _defaultReportFormat
        End Get
        Set(ByVal value As String)
            If (_defaultReportFormat Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _defaultReportFormat.Equals(value) OrElse value Is Nothing AndAlso Not _defaultReportFormat Is Nothing) Then
                _defaultReportFormat = value
                _items = Nothing
                Me.OnPropertyChanged("DefaultReportFormat")
            End If
        End Set
    End Property
    Public Overridable Property ZoneID() As System.Nullable(Of Integer)
        Get
            Return _zoneID
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' Traced cases: Nothing to 5 passes the first clause. 5 to 7 passes because
            ' Value.Equals returns False. 5 to Nothing also changes, because the empty nullable
            ' boxes to Nothing and Equals returns False. 5 to 5 and Nothing to Nothing both leave
            ' the field and the event untouched.
            If (Not _zoneID.HasValue AndAlso value.HasValue) OrElse (_zoneID.HasValue AndAlso Not _zoneID.Value.Equals(value)) Then
                _zoneID = value
                _items = Nothing
                Me.OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Lists the eight properties by name through reflection, in a fixed order. A renamed property
    ''' whose string is not updated makes GetProperty return Nothing for that entry.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoList As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(ReportCustom)

        infoList.Add(t.GetProperty("ReportCustomID"))
        infoList.Add(t.GetProperty("ReportName"))
        infoList.Add(t.GetProperty("CallMethod"))
        infoList.Add(t.GetProperty("CustomReportName"))
        infoList.Add(t.GetProperty("ReportVersion"))
        infoList.Add(t.GetProperty("Comments"))
        infoList.Add(t.GetProperty("DefaultReportFormat"))
        infoList.Add(t.GetProperty("ZoneID"))
        Return infoList
    End Function

    ''' <summary>
    ''' Reader-based consumers get exactly PropertyInformation's eight properties, in the same
    ''' order.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
