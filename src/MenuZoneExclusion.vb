Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

''' <summary>
''' Holds one set of five values pairing a menu type and ID with a zone. Every setter acts only on a
''' real change, raises OnPropertyChanged and drops the cached Items dictionary.
''' </summary>
<Serializable()> _
Public Class MenuZoneExclusion
    Inherits EntityBase

#Region "ClassMembers"
    ''' <summary>
    ''' Integer.MinValue is the value that Empty and the reader and dictionary fallbacks use here.
    ''' _menuID and _zoneID follow the same MinValue convention.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _menuType As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _menuID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneID As Integer
    ''' <summary>
    ''' The parameterless constructor and the reader fallback leave this field as Nothing, while
    ''' Empty and the dictionary fallback use String.Empty. The same holds for _zoneType.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneType As String
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves the numeric fields at 0 and the strings at Nothing, not the sentinel values that
    ''' Empty uses.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal menuType As Integer, ByVal menuID As Long, ByVal zoneID As Integer, ByVal zone As String, ByVal zoneType As String)
        _menuType = menuType
        _menuID = menuID
        _zoneID = zoneID
        _zone = zone
        _zoneType = zoneType
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read. MenuZoneExclusionList
    ''' passes False here, because True closes the reader right after this one row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _menuType = DataHelper.TryGetValueFromReader(reader, "MenuType", CType(Integer.MinValue, Integer))
        _menuID = DataHelper.TryGetValueFromReader(reader, "MenuID", CType(Long.MinValue, Long))
        _zoneID = DataHelper.TryGetValueFromReader(reader, "ZoneID", CType(Integer.MinValue, Integer))
        ' Strings fall back to Nothing here but to String.Empty in the dictionary constructor, so
        ' the two ways of loading can differ for the same field.
        _zone = DataHelper.TryGetValueFromReader(reader, "Zone", CType(Nothing, String))
        _zoneType = DataHelper.TryGetValueFromReader(reader, "ZoneType", CType(Nothing, String))

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _menuType = DataHelper.TryGetValueFromDictionary(dictionary, "MenuType", CType(Integer.MinValue, Integer))
        _menuID = DataHelper.TryGetValueFromDictionary(dictionary, "MenuID", CType(Long.MinValue, Long))
        _zoneID = DataHelper.TryGetValueFromDictionary(dictionary, "ZoneID", CType(Integer.MinValue, Integer))
        _zone = DataHelper.TryGetValueFromDictionary(dictionary, "Zone", CType(String.Empty, String))
        _zoneType = DataHelper.TryGetValueFromDictionary(dictionary, "ZoneType", CType(String.Empty, String))
    End Sub
    ''' <summary>
    ''' Copies through the setters, not the fields, so each value that differs from the new
    ''' instance's 0 or Nothing raises OnPropertyChanged. The source must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal source As MenuZoneExclusion)
        MenuType = source.MenuType
        MenuID = source.MenuID
        ZoneID = source.ZoneID
        Zone = source.Zone
        ZoneType = source.ZoneType
    End Sub
#End Region

#Region "Properties"
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Built on first read and keyed by the same names the reader and dictionary use. Each setter
    ''' sets _items to Nothing, so the next read rebuilds it from the current values.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("MenuType", _menuType)
                _items.Add("MenuID", _menuID)
                _items.Add("ZoneID", _zoneID)
                _items.Add("Zone", _zone)
                _items.Add("ZoneType", _zoneType)
            End If

            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MenuZoneExclusion
    ''' <summary>
    ''' Creates one shared instance on first access and returns that same object from then on. Its
    ''' values are set through the setters.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MenuZoneExclusion
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MenuZoneExclusion
                With emptyInstance
                    .MenuType = Integer.MinValue
                    .MenuID = Long.MinValue
                    .ZoneID = Integer.MinValue
                    .Zone = String.Empty
                    .ZoneType = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    Public Overridable Property MenuType() As Integer
        Get
            Return _menuType
        End Get
        Set(ByVal value As Integer)
            ' CObj of an Integer is a boxed value and is never Nothing, so the test reduces to Not
            ' _menuType.Equals(value). For example, setting 7 when the field holds 7 does nothing,
            ' while setting 8 stores the value, clears _items and raises the event.
            If (CObj(_menuType) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _menuType.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_menuType) Is Nothing) Then
                _menuType = value
                _items = Nothing
                Me.OnPropertyChanged("MenuType")
            End If
        End Set
    End Property
    Public Overridable Property MenuID() As Long
        Get
            Return _menuID
        End Get
        Set(ByVal value As Long)
            If (CObj(_menuID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _menuID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_menuID) Is Nothing) Then
                _menuID = value
                _items = Nothing
                Me.OnPropertyChanged("MenuID")
            End If
        End Set
    End Property
    Public Overridable Property ZoneID() As Integer
        Get
            Return _zoneID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_zoneID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _zoneID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_zoneID) Is Nothing) Then
                _zoneID = value
                _items = Nothing
                Me.OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property
    Public Overridable Property Zone() As String
        Get
            Return _zone
        End Get
        Set(ByVal value As String)
            ' Handles Nothing on either side before Equals is called on _zone. The comparison is
            ' ordinal, so "A" to "a" counts as a change, while Nothing to Nothing does not.
            If (_zone Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _zone.Equals(value) OrElse value Is Nothing AndAlso Not _zone Is Nothing) Then
                _zone = value
                _items = Nothing
                Me.OnPropertyChanged("Zone")
            End If
        End Set
    End Property
    Public Overridable Property ZoneType() As String
        Get
            Return _zoneType
        End Get
        Set(ByVal value As String)
            If (_zoneType Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _zoneType.Equals(value) OrElse value Is Nothing AndAlso Not _zoneType Is Nothing) Then
                _zoneType = value
                _items = Nothing
                Me.OnPropertyChanged("ZoneType")
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Looks up the properties by name through reflection in a fixed order. Renaming a property
    ''' without updating its string here makes GetProperty return Nothing for that entry.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoList As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(MenuZoneExclusion)

        infoList.Add(t.GetProperty("MenuType"))
        infoList.Add(t.GetProperty("MenuID"))
        infoList.Add(t.GetProperty("ZoneID"))
        infoList.Add(t.GetProperty("Zone"))
        infoList.Add(t.GetProperty("ZoneType"))
        Return infoList
    End Function

    ''' <summary>
    ''' MenuZoneExclusionList.CreateReader uses this, so its reader columns are exactly these five
    ''' properties in this order.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
