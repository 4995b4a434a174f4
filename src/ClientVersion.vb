' Describes one client release by name, version number, last update date, hash text and download
' location, with the usual load-from-reader, load-from-dictionary and copy constructors. Each
' setter stores a value only when it differs, clears the cached Items dictionary and raises
' OnPropertyChanged, so Items is rebuilt from the fields on its next read. The companion list
' loads every remaining reader row, converts to base entities or a reader, and can produce a copy
' whose entries are new ClientVersion objects.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class ClientVersion
    Inherits EntityBase

#Region " Member Declarations "
    ''' <summary>
    ''' Backing fields; constructors other than the copy constructor write them directly without
    ''' notification.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _clientName, _clientVersionNumber, _clientVersionHash, _downloadURL As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _lastUpdatedDate As DateTime
    ''' <summary>
    ''' Cached snapshot behind Items; reset to Nothing whenever a setter changes a value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region " Constructors "
#Region " Constructors:  Default "
    Public Sub New()
    End Sub
#End Region

#Region " Constructors:  Hydrating "
    ''' <summary>
    ''' Assigns the fields directly, so no PropertyChanged event is raised and Items is built on
    ''' first read.
    ''' </summary>
    Public Sub New(ByVal clientName As String, _
            ByVal clientVersionNumber As String, _
            ByVal lastUpdatedDate As DateTime, _
            ByVal clientVersionHash As String, _
            ByVal downloadURL As String)

        _clientName = clientName
        _clientVersionNumber = clientVersionNumber
        _lastUpdatedDate = lastUpdatedDate
        _clientVersionHash = clientVersionHash
        _downloadURL = downloadURL
    End Sub

    ''' <summary>
    ''' Loads from the current row and then closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The reader must already be on a row; text columns pass Nothing as their default and the date
    ''' passes MxConstants.DATETIME_NULL.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        _clientName = DataHelper.TryGetValueFromReader(Of String)(reader, "ClientName", Nothing)
        _clientVersionNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "ClientVersionNumber", Nothing)
        _lastUpdatedDate = DataHelper.TryGetValueFromReader(reader, "LastUpdatedDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _clientVersionHash = DataHelper.TryGetValueFromReader(Of String)(reader, "ClientVersionHash", Nothing)
        _downloadURL = DataHelper.TryGetValueFromReader(Of String)(reader, "DownloadURL", Nothing)
        ' The list constructor passes False here so the reader stays open across rows.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Text keys default to String.Empty here rather than Nothing, so a missing value differs from
    ''' the reader path.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _clientName = DataHelper.TryGetValueFromDictionary(dictionary, "ClientName", String.Empty)
        _clientVersionNumber = DataHelper.TryGetValueFromDictionary(dictionary, "ClientVersionNumber", String.Empty)
        _lastUpdatedDate = DataHelper.TryGetValueFromDictionary(dictionary, "LastUpdatedDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _clientVersionHash = DataHelper.TryGetValueFromDictionary(dictionary, "ClientVersionHash", String.Empty)
        _downloadURL = DataHelper.TryGetValueFromDictionary(dictionary, "DownloadURL", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so each value that differs from the new instance's
    ''' defaults raises OnPropertyChanged on the copy. Strings are immutable and the date is a value
    ''' type, so later changes to either object do not affect the other. A Nothing source throws
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As ClientVersion)
        ClientName = source.ClientName
        ClientVersionNumber = source.ClientVersionNumber
        LastUpdatedDate = source.LastUpdatedDate
        ClientVersionHash = source.ClientVersionHash
        DownloadURL = source.DownloadURL
    End Sub

#End Region
#End Region

#Region " Public Properties "
    Public Overridable Property ClientName() As String
        Get
            Return _clientName
        End Get
        Set(ByVal value As String)
            ' Change is detected in three cases: Nothing to text, text to different text, text to
            ' Nothing; the order of clauses stops Equals being called on a Nothing field, and the
            ' comparison is case-sensitive.
            If (_clientName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _clientName.Equals(value)) OrElse (value Is Nothing AndAlso _clientName IsNot Nothing) Then
                _clientName = value
                _items = Nothing
                OnPropertyChanged("ClientName")
            End If
        End Set
    End Property

    Public Overridable Property ClientVersionNumber() As String
        Get
            Return _clientVersionNumber
        End Get
        Set(ByVal value As String)
            If (_clientVersionNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _clientVersionNumber.Equals(value)) OrElse (value Is Nothing AndAlso _clientVersionNumber IsNot Nothing) Then
                _clientVersionNumber = value
                _items = Nothing
                OnPropertyChanged("ClientVersionNumber")
            End If
        End Set
    End Property

    Public Overridable Property LastUpdatedDate() As DateTime
        Get
            Return _lastUpdatedDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only, so the same instant with a different Kind
            ' counts as unchanged.
            If Not _lastUpdatedDate.Equals(value) Then
                _lastUpdatedDate = value
                _items = Nothing
                OnPropertyChanged("LastUpdatedDate")
            End If
        End Set
    End Property

    Public Overridable Property ClientVersionHash() As String
        Get
            Return _clientVersionHash
        End Get
        Set(ByVal value As String)
            If (_clientVersionHash Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _clientVersionHash.Equals(value)) OrElse (value Is Nothing AndAlso _clientVersionHash IsNot Nothing) Then
                _clientVersionHash = value
                _items = Nothing
                OnPropertyChanged("ClientVersionHash")
            End If
        End Set
    End Property

    Public Overridable Property DownloadURL() As String
        Get
            Return _downloadURL
        End Get
        Set(ByVal value As String)
            If (_downloadURL Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _downloadURL.Equals(value)) OrElse (value Is Nothing AndAlso _downloadURL IsNot Nothing) Then
                _downloadURL = value
                _items = Nothing
                OnPropertyChanged("DownloadURL")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Left out of XML serialization since it only mirrors the property values.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears the cache.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ClientName", _clientName)
                _items.Add("ClientVersionNumber", _clientVersionNumber)
                _items.Add("LastUpdatedDate", _lastUpdatedDate)
                _items.Add("ClientVersionHash", _clientVersionHash)
                _items.Add("DownloadURL", _downloadURL)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ClientVersion
    ''' <summary>
    ''' Created on first use and then shared; the same instance is returned each time, so edits to
    ''' it are seen by every caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ClientVersion
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ClientVersion()
                With emptyInstance
                    .ClientName = String.Empty
                    .ClientVersionNumber = String.Empty
                    .LastUpdatedDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .ClientVersionHash = String.Empty
                    .DownloadURL = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Shared: Helper Methods "
    ''' <summary>
    ''' Resolves the five properties by name through reflection in a fixed order; a renamed property
    ''' yields a Nothing entry unless this string is updated.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim retColl As New RENVATEC.Utilities.PropertyInfoCollection
        Dim objType As Type = GetType(ClientVersion)
        retColl.Add(objType.GetProperty("ClientName"))
        retColl.Add(objType.GetProperty("ClientVersionNumber"))
        retColl.Add(objType.GetProperty("LastUpdatedDate"))
        retColl.Add(objType.GetProperty("ClientVersionHash"))
        retColl.Add(objType.GetProperty("DownloadURL"))
        Return retColl
    End Function

    ''' <summary>
    ''' Gives CreateReader the same property set and order as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

#Region " ClientVersion List "
''' <summary>
''' Typed list of client versions with reader loading, conversion and copy helpers.
''' </summary>
<Serializable()> _
Public Class ClientVersionList
    Inherits List(Of ClientVersion)

#Region " Class Member Declarations "
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ClientVersion))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds one entry per remaining row; the Finally block closes the reader even if a row fails,
    ''' but only when closeAfterRead is True and the reader is still open.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add(New ClientVersion(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Shallow: the base list shares the same entry objects.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Wraps this list in a reader whose columns follow ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ClientVersion)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ClientVersion)(Me, ClientVersion.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Unlike ToBaseList, each entry is duplicated through the copy constructor, so editing an
    ''' entry in the result leaves this list's entries unchanged; an empty list yields an empty
    ''' copy.
    ''' </summary>
    Public Function Copy() As ClientVersionList
        Dim retColl As New ClientVersionList
        For Each item As ClientVersion In Me
            retColl.Add(New ClientVersion(item))
        Next
        Return retColl
    End Function

#End Region
End Class

#End Region
