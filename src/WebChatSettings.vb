' Reads chat-widget settings from SettingKey/SettingValue rows and exposes them as read-only
' values fixed at construction. All rows are first gathered into a key/value dictionary. Each
' property is then looked up by key, with a fallback of String.Empty or False.
Imports System
Imports System.Data
Imports Brinofen.Common.Data
Imports System.Collections.Generic

Public Class WebChatSettings

    Private _tenantName As String
    Private _rootURL As String
    Private _profiles As String
    Private _title As String
    ''' <summary>
    ''' Kept as the raw setting text, unlike ShowChat and ShowEmailButton, which are converted to
    ''' Boolean. Callers must interpret it themselves.
    ''' </summary>
    Private _showProfiles As String
    Private _themeURL As String
    ''' <summary>
    ''' Height and width stay strings, exactly as stored, so any units or format in the setting
    ''' reach the caller unchanged.
    ''' </summary>
    Private _windowHeight As String
    Private _windowWidth As String
    Private _showChat As Boolean
    Private _showEmailButton As Boolean

    Public ReadOnly Property TenantName() As String
        Get
            Return _tenantName
        End Get
    End Property

    Public ReadOnly Property RootURL() As String
        Get
            Return _rootURL
        End Get
    End Property

    Public ReadOnly Property Profiles() As String
        Get
            Return _profiles
        End Get
    End Property

	Public ReadOnly Property Title() As String
		Get
			Return _title
		End Get
	End Property

	Public ReadOnly Property ThemeURL() As String
		Get
			Return _themeURL
		End Get
	End Property
    Public ReadOnly Property ShowProfiles() As String
        Get
            Return _showProfiles
        End Get
    End Property

    Public ReadOnly Property WindowHeight() As String
        Get
            Return _windowHeight
        End Get
    End Property

    Public ReadOnly Property WindowWidth() As String
        Get
            Return _windowWidth
        End Get
    End Property

	Public ReadOnly Property ShowChat() As Boolean
		Get
			Return _showChat
		End Get
	End Property

	Public ReadOnly Property ShowEmailButton() As Boolean
		Get
			Return _showEmailButton
		End Get
	End Property


	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Dim theSettings As New Dictionary(Of String, String)
		Dim key As String
		Dim val As String

        ' Walks all rows; the first value for a repeated key wins and later duplicates are
        ' ignored. A Nothing key makes ContainsKey throw ArgumentNullException.
        While reader.Read()
            key = DataHelper.TryGetValueFromReader(Of String)(reader, "SettingKey", Nothing)
            val = DataHelper.TryGetValueFromReader(Of String)(reader, "SettingValue", Nothing)

            If Not theSettings.ContainsKey(key) Then
                theSettings.Add(key, val)
            End If
        End While

        _tenantName = DataHelper.TryGetValueFromDictionary(Of String)(theSettings, "TenantName", String.Empty)
        _rootURL = DataHelper.TryGetValueFromDictionary(Of String)(theSettings, "RootURL", String.Empty)
        _profiles = DataHelper.TryGetValueFromDictionary(Of String)(theSettings, "Profiles", String.Empty)
        _title = DataHelper.TryGetValueFromDictionary(Of String)(theSettings, "Title", String.Empty)
        _showProfiles = DataHelper.TryGetValueFromDictionary(Of String)(theSettings, "ShowProfiles", String.Empty)
        ' ThemeURL and ShowChat are read from prefixed keys whose names differ from the property
        ' names. Renaming either setting in the store must be matched here.
        _themeURL = DataHelper.TryGetValueFromDictionary(Of String)(theSettings, "RENVATECThemeURL", String.Empty)
        _windowWidth = DataHelper.TryGetValueFromDictionary(Of String)(theSettings, "WindowWidth", String.Empty)
        _windowHeight = DataHelper.TryGetValueFromDictionary(Of String)(theSettings, "WindowHeight", String.Empty)
        _showChat = DataHelper.TryGetValueFromDictionary(Of Boolean)(theSettings, "RENVATECShowChat", False)
		_showEmailButton = DataHelper.TryGetValueFromDictionary(Of Boolean)(theSettings, "ShowEmailButton", False)
        ' The reader is closed only after all rows are consumed and the values extracted. Pass
        ' False when the caller still needs the reader.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

End Class
