' Models one configuration setting: its ID, a sub group ID, an enum and a type code, the current
' value, the allowed-values text, a name, help text and an allow-change flag. Unlike the sibling
' classes it derives from EntityBase, and each setter acts only when the new value differs from
' the stored one; it then clears the cached Items dictionary and calls OnPropertyChanged with the
' property's name. The constructors assign fields directly, so building from arguments, a reader
' row or a dictionary raises no change notifications. ConfigurationSettingList fills itself from
' every remaining reader row and can pass its contents to MxBusinessObjectDataReader with the
' reflected property set.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Common.Domain

<Serializable()> Public Class ConfigurationSetting
    Inherits EntityBase

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationSettingID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationSubGroupID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationEnum As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _type As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _value As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _allowedValues As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _name As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _helpText As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _allowChange As Boolean

    Public Overridable Property ConfigurationSettingID() As Integer
        Get
            Return _configurationSettingID
        End Get
        Set(ByVal value As Integer)
            ' CObj boxes the Integer, and a boxed value type is never Nothing, so only the Equals
            ' test decides. Setting 5 over 5 does nothing; setting 6 over 5 stores 6, clears Items
            ' and raises the notification.
            If (CObj(_configurationSettingID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _configurationSettingID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_configurationSettingID) IsNot Nothing)) Then
                _configurationSettingID = value
                _items = Nothing
                OnPropertyChanged("ConfigurationSettingID")
            End If
        End Set
    End Property

    Public Overridable Property ConfigurationSubGroupID() As Integer
        Get
            Return _configurationSubGroupID
        End Get
        Set(ByVal value As Integer)
            ' This uses the same test as ConfigurationSettingID, so a repeated value neither
            ' clears the Items cache nor notifies.
            If (CObj(_configurationSubGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _configurationSubGroupID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_configurationSubGroupID) IsNot Nothing)) Then
                _configurationSubGroupID = value
                _items = Nothing
                OnPropertyChanged("ConfigurationSubGroupID")
            End If
        End Set
    End Property

    Public Overridable Property ConfigurationEnum() As Integer
        Get
            Return _configurationEnum
        End Get
        Set(ByVal value As Integer)
            If (CObj(_configurationEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _configurationEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_configurationEnum) IsNot Nothing)) Then
                _configurationEnum = value
                _items = Nothing
                OnPropertyChanged("ConfigurationEnum")
            End If
        End Set
    End Property

    Public Overridable Property Type() As Integer
        Get
            Return _type
        End Get
        Set(ByVal value As Integer)
            If (CObj(_type) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_type) IsNot Nothing)) Then
                _type = value
                _items = Nothing
                OnPropertyChanged("Type")
            End If
        End Set
    End Property

    Public Overridable Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            ' The tests are ordered so that Equals is never called on Nothing. Nothing to Nothing
            ' is no change, and both Nothing to "" and "" to Nothing are changes. Two non-null
            ' strings compare with String.Equals, which is ordinal and case-sensitive, so "On" to
            ' "on" raises a notification.
            If (_value Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _value.Equals(value)) OrElse (value Is Nothing AndAlso _value IsNot Nothing)) Then
                _value = value
                _items = Nothing
                OnPropertyChanged("Value")
            End If
        End Set
    End Property

    Public Overridable Property AllowedValues() As String
        Get
            Return _allowedValues
        End Get
        Set(ByVal value As String)
            If (_allowedValues Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _allowedValues.Equals(value)) OrElse (value Is Nothing AndAlso _allowedValues IsNot Nothing)) Then
                _allowedValues = value
                _items = Nothing
                OnPropertyChanged("AllowedValues")
            End If
        End Set
    End Property

    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            If (_name Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _name.Equals(value)) OrElse (value Is Nothing AndAlso _name IsNot Nothing)) Then
                _name = value
                _items = Nothing
                OnPropertyChanged("Name")
            End If
        End Set
    End Property

    Public Overridable Property HelpText() As String
        Get
            Return _helpText
        End Get
        Set(ByVal value As String)
            If (_helpText Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _helpText.Equals(value)) OrElse (value Is Nothing AndAlso _helpText IsNot Nothing)) Then
                _helpText = value
                _items = Nothing
                OnPropertyChanged("HelpText")
            End If
        End Set
    End Property

    Public Overridable Property AllowChange() As Boolean
        Get
            Return _allowChange
        End Get
        Set(ByVal value As Boolean)
            ' The boxed Boolean values are never Nothing, so a change happens only when the stored
            ' value flips between True and False.
            If (CObj(_allowChange) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _allowChange.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_allowChange) IsNot Nothing)) Then
                _allowChange = value
                _items = Nothing
                OnPropertyChanged("AllowChange")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly and bypasses the setters, so no OnPropertyChanged calls occur
    ''' and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal configurationSettingID As Integer, ByVal configurationSubGroupID As Integer, ByVal configurationEnum As Integer, ByVal type As Integer, ByVal value As String, ByVal allowedValues As String, ByVal name As String, ByVal helpText As String, ByVal allowChange As Boolean)
        _configurationSettingID = configurationSettingID
        _configurationSubGroupID = configurationSubGroupID
        _configurationEnum = configurationEnum
        _type = type
        _value = value
        _allowedValues = allowedValues
        _name = name
        _helpText = helpText
        _allowChange = allowChange
    End Sub

    ''' <summary>
    ''' Closes the reader after reading the current row; use the two-argument form with False when
    ''' more rows are still to be read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is on without calling Read itself. Integer columns pass
    ''' Integer.MinValue as the third argument, the same value Empty uses for the integers. String
    ''' columns pass Nothing, and AllowChange passes False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _configurationSettingID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationSettingID", Integer.MinValue)
        _configurationSubGroupID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationSubGroupID", Integer.MinValue)
        _configurationEnum = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationEnum", Integer.MinValue)
        _type = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Type", Integer.MinValue)
        _value = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Value", Nothing)
        _allowedValues = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AllowedValues", Nothing)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _helpText = MxDataUtility.TryGetValueFromReader(Of String)(reader, "HelpText", Nothing)
        _allowChange = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "AllowChange", False)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' String fields pass String.Empty here instead of the reader constructor's Nothing. By the
    ''' setters' test, Nothing and String.Empty count as different values.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _configurationSettingID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationSettingID", Integer.MinValue)
        _configurationSubGroupID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationSubGroupID", Integer.MinValue)
        _configurationEnum = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationEnum", Integer.MinValue)
        _type = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Type", Integer.MinValue)
        _value = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Value", String.Empty)
        _allowedValues = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "AllowedValues", String.Empty)
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _helpText = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "HelpText", String.Empty)
        _allowChange = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "AllowChange", False)
    End Sub

    ''' <summary>
    ''' Cached snapshot of the nine fields, keyed by property name; every setter that stores a new
    ''' value sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Items only reads the fields, so changing an entry in the returned dictionary leaves
            ' the object's properties unchanged.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("ConfigurationSettingID", _configurationSettingID)
                _items.Add("ConfigurationSubGroupID", _configurationSubGroupID)
                _items.Add("ConfigurationEnum", _configurationEnum)
                _items.Add("Type", _type)
                _items.Add("Value", _value)
                _items.Add("AllowedValues", _allowedValues)
                _items.Add("Name", _name)
                _items.Add("HelpText", _helpText)
                _items.Add("AllowChange", _allowChange)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ConfigurationSetting
    Public Shared ReadOnly Property Empty() As ConfigurationSetting
        Get
            ' Unlike the constructors, this goes through the setters on a new instance, so each
            ' assignment that differs from the starting field raises OnPropertyChanged. The four
            ' integers move from 0 to Integer.MinValue and the four strings from Nothing to
            ' String.Empty, which gives eight notifications. AllowChange, set False over False,
            ' gives none. The instance is built once and shared by every later call.
            If _empty Is Nothing Then
                Dim emptyInstance As New ConfigurationSetting
                With emptyInstance
                    .ConfigurationSettingID = Integer.MinValue
                    .ConfigurationSubGroupID = Integer.MinValue
                    .ConfigurationEnum = Integer.MinValue
                    .Type = Integer.MinValue
                    .Value = String.Empty
                    .AllowedValues = String.Empty
                    .Name = String.Empty
                    .HelpText = String.Empty
                    .AllowChange = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfo As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As System.Type = GetType(ConfigurationSetting)

        ' The order matches Items, and GetProperty needs the exact property name, so renaming a
        ' property without updating its string adds Nothing to the collection.
        propertyInfo.Add(t.GetProperty("ConfigurationSettingID"))
        propertyInfo.Add(t.GetProperty("ConfigurationSubGroupID"))
        propertyInfo.Add(t.GetProperty("ConfigurationEnum"))
        propertyInfo.Add(t.GetProperty("Type"))
        propertyInfo.Add(t.GetProperty("Value"))
        propertyInfo.Add(t.GetProperty("AllowedValues"))
        propertyInfo.Add(t.GetProperty("Name"))
        propertyInfo.Add(t.GetProperty("HelpText"))
        propertyInfo.Add(t.GetProperty("AllowChange"))
        Return propertyInfo
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return ConfigurationSetting.PropertyInformation
    End Function

End Class

<Serializable()> Public Class ConfigurationSettingList
    Inherits List(Of ConfigurationSetting)

    Public Sub New()
        MyBase.New() 'this line is not needed, just added to show base class ctor being call like any other class
    End Sub

    ''' <summary>
    ''' Defaults to closing the reader once every row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            ' Each item is built with False so the reader stays open for the next Read; closing it
            ' inside the loop would leave the next Read call on a closed reader.
            Do While reader.Read() = True
                MyBase.Add(New ConfigurationSetting(reader, False))
            Loop
        Finally
            ' Runs even when building a row throws, and closes the reader only if the caller asked
            ' for it and the reader is still open.
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        ' A new list holding the same ConfigurationSetting references; adding to it or removing
        ' from it leaves this list unchanged.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ConfigurationSetting)
        ' The property set passed here comes from ReaderPropertyInformation, so a property added
        ' to PropertyInformation is also given to the reader.
        Return New MxBusinessObjectDataReader(Of ConfigurationSetting)(Me, ConfigurationSetting.ReaderPropertyInformation())
    End Function

End Class
