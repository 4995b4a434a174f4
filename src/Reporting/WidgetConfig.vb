' Holds a widget's settings: a security object, a refresh interval and a string-keyed dictionary
' of free-form values. The class is marked Serializable. The typed getters look a key up with
' TryGetValue and, when it is found, convert the stored object with CType, so a value that cannot
' convert throws instead of falling back. An absent key gives the type's default value: 0, False
' or Nothing. The indexer and SettingsDictionary reach the same dictionary, so values set through
' either are seen by every getter.
Namespace Reporting
<Serializable()> Public Class WidgetConfig

    ''' <summary>
    ''' Backing store for every setting, exposed directly through SettingsDictionary.
    ''' </summary>
    Private _config As New Dictionary(Of String, Object)

    Public Property Security() As Object
        Get
            Return _security
        End Get
        Set(ByVal value As Object)
            _security = value
        End Set
    End Property
    Private _security As Object

    Public Property RefreshInterval() As Integer
        Get
            Return _refreshInterval
        End Get
        Set(ByVal value As Integer)
            _refreshInterval = value
        End Set
    End Property
    Private _refreshInterval As Integer

#Region " Settings Access "

    ''' <summary>
    ''' The getter throws KeyNotFoundException for an unknown key, unlike the typed getters, while
    ''' the setter adds the key or overwrites it.
    ''' </summary>
    Default Public Property Settings(ByVal key As String) As Object
        Get
            Return SettingsDictionary(key)
        End Get
        Set(ByVal value As Object)
            If Not SettingsDictionary.ContainsKey(key) Then
                SettingsDictionary.Add(key, value)
            Else
                SettingsDictionary(key) = value
            End If
        End Set
    End Property

    Public Function GetSettingAsString(ByVal key As String) As String
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            ' A key stored with a Nothing value returns Nothing instead of throwing on ToString.
            Return If(value Is Nothing, Nothing, value.ToString)
        Else
            Return Nothing
        End If
    End Function

    Public Function GetSettingAsInt16(ByVal key As String) As Int16
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            ' CType runs a checked conversion: a stored Integer 70000 throws OverflowException,
            ' while a stored string "12" gives 12.
            Return CType(value, Int16)
        Else
            Return 0
        End If
    End Function

    Public Function GetSettingAsInt32(ByVal key As String) As Integer
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            Return CType(value, Integer)
        Else
            Return 0
        End If
    End Function

    Public Function GetSettingAsInt64(ByVal key As String) As Int64
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            Return CType(value, Int64)
        Else
            Return 0
        End If
    End Function

    Public Function GetSettingAsDouble(ByVal key As String) As Double
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            Return CType(value, Double)
        Else
            Return 0
        End If
    End Function

    Public Function GetSettingAsSingle(ByVal key As String) As Single
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            Return CType(value, Single)
        Else
            Return 0
        End If
    End Function

    Public Function GetSettingAsDecimal(ByVal key As String) As Decimal
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            Return CType(value, Decimal)
        Else
            Return 0
        End If
    End Function

    Public Function GetSettingAsDateTime(ByVal key As String) As DateTime
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            ' An absent key returns Nothing, which for DateTime is its default value and not a
            ' null.
            Return CType(value, DateTime)
        Else
            Return Nothing
        End If
    End Function

    Public Function GetSettingAsChar(ByVal key As String) As Char
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            Return CType(value, Char)
        Else
            ' Nothing for Char is the zero character, not a null.
            Return Nothing
        End If
    End Function

    Public Function GetSettingAsBoolean(ByVal key As String) As Boolean
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            Return CType(value, Boolean)
        Else
            Return False
        End If
    End Function

    Public Function GetSettingAsByte(ByVal key As String) As Byte
        Dim value As Object = Nothing
        If SettingsDictionary.TryGetValue(key, value) Then
            Return CType(value, Byte)
        Else
            ' Nothing for Byte is 0.
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Returns the live dictionary, so callers can add, remove or enumerate settings without going
    ''' through the indexer.
    ''' </summary>
    Public ReadOnly Property SettingsDictionary() As Dictionary(Of String, Object)
        Get
            Return _config
        End Get
    End Property

#End Region


End Class
End Namespace
