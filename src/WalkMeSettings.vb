' Loads settings from SettingKey/SettingValue rows and exposes two read-only values fixed at
' construction: an enabled flag and a URL.
Imports System
Imports System.Data
Imports Brinofen.Common.Data
Imports System.Collections.Generic

Public Class WalkMeSettings
    Private _isEnabled As Boolean
    Private _walkMeUrl As String

    Public ReadOnly Property IsEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
    End Property

    Public ReadOnly Property WalkMeUrl() As String
        Get
            Return _walkMeUrl
        End Get
    End Property

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Dim theSettings As New Dictionary(Of String, String)
        Dim key As String
        Dim val As String

        ' Reads every row; for a repeated key the first value is kept. A row whose SettingKey is
        ' Nothing makes ContainsKey throw ArgumentNullException.
        While reader.Read()
            key = DataHelper.TryGetValueFromReader(Of String)(reader, "SettingKey", Nothing)
            val = DataHelper.TryGetValueFromReader(Of String)(reader, "SettingValue", Nothing)

            If Not theSettings.ContainsKey(key) Then
                theSettings.Add(key, val)
            End If
        End While

        ' The enabled flag comes from a key whose name differs from the property name.
        _isEnabled = DataHelper.TryGetValueFromDictionary(Of Boolean)(theSettings, "RENVATECEnabled", False)
        _walkMeUrl = DataHelper.TryGetValueFromDictionary(Of String)(theSettings, "WalkMeUrl", String.Empty)

        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

End Class
