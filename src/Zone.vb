' Holds one zone record of five fields, filled directly from constructor arguments, from a data
' reader row or from a dictionary, so construction raises no notifications. Each setter notifies
' and clears the cached Items map only on a real change, and the next Items read rebuilds the map
' from the current fields. ZoneFullName and ToString build display text from the zone and type
' names. A shared Empty instance and a reflection-based property list complete the class.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class Zone
    Inherits EntityBase

    ''' <summary>
    ''' Adds the type only when it has text: ZoneType "Region" with Zone "North" gives "Region -
    ''' North", while a ZoneType of Nothing or "" gives just "North".
    ''' </summary>
    Public ReadOnly Property ZoneFullName() As String
        Get
            If String.IsNullOrEmpty(ZoneType) Then
                Return Zone
            Else
                Return String.Format("{0} - {1}", ZoneType, Zone)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shows only the zone name, without the type that ZoneFullName adds.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Zone
    End Function

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after this row is read. Use the two-argument overload with False to
        ' keep reading further rows.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Fields are set directly, so no change notification runs and Items is built on first read.
    ''' </summary>
    Public Sub New(ByVal zoneId As Integer, ByVal zone As String, ByVal zoneType As String, ByVal zoneTypeId As Integer, ByVal zoneExtRef As String)
        _zoneId = zoneId
        _zone = zone
        _zoneType = zoneType
        _zoneTypeId = zoneTypeId
        _zoneExtRef = zoneExtRef
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Ids get Integer.MinValue and strings get Nothing here, while the dictionary constructor
        ' gives strings String.Empty, so consumers must allow both.
        _zoneId = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneId", Integer.MinValue)
        _zone = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Zone", Nothing)
        _zoneType = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ZoneType", Nothing)
        _zoneTypeId = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneTypeId", Integer.MinValue)
        _zoneExtRef = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ZoneExtRef", Nothing)
        ' Closing happens only after all five fields are read. With False, the caller keeps the
        ' reader and must close it.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the keys that Items writes, so an Items map can be passed back here to rebuild a
        ' Zone with the same values.
        _zoneId = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneId", Integer.MinValue)
        _zone = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Zone", String.Empty)
        _zoneType = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ZoneType", String.Empty)
        _zoneTypeId = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneTypeId", Integer.MinValue)
        _zoneExtRef = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ZoneExtRef", String.Empty)
    End Sub
#End Region

#Region " Properties "

    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built from the current fields only when missing and reused until a setter clears
            ' _items. Edits to the returned dictionary never reach the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ZoneId", _zoneId)
                _items.Add("Zone", _zone)
                _items.Add("ZoneType", _zoneType)
                _items.Add("ZoneTypeId", _zoneTypeId)
                _items.Add("ZoneExtRef", _zoneExtRef)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As Zone
    Public Shared ReadOnly Property Empty() As Zone
        Get
            ' Made on first access and shared by all callers, so changing a property on it affects
            ' every later user of Empty. Its setters notify for all five properties, since each
            ' new value differs from its field default: 0 becomes Integer.MinValue and Nothing
            ' becomes String.Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New Zone
                With emptyInstance
                    .ZoneId = Integer.MinValue
                    .Zone = String.Empty
                    .ZoneType = String.Empty
                    .ZoneTypeId = Integer.MinValue
                    .ZoneExtRef = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

Public Overridable Property ZoneId As Integer
Get
  Return _zoneId
End Get
Set(ByVal Value As Integer)
  ' Boxing an Integer never gives Nothing, so only Equals decides, and assigning the current value
  ' is a no-op.
  If (CObj(_zoneId) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _zoneId.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_zoneId) IsNot Nothing)) Then
     _zoneId = Value
     _items = Nothing
     OnPropertyChanged("ZoneId")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _zoneId As Integer
Public Overridable Property Zone As String
Get
  Return _zone
End Get
Set(ByVal Value As String)
  ' Nothing and String.Empty count as different values, so setting "" over Nothing notifies and
  ' resets _items. Equals is ordinal, so a change of case alone also notifies.
  If (_zone Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _zone.Equals(Value)) OrElse (Value Is Nothing AndAlso _zone IsNot Nothing)) Then
     _zone = Value
     _items = Nothing
     OnPropertyChanged("Zone")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _zone As String
Public Overridable Property ZoneType As String
Get
  Return _zoneType
End Get
Set(ByVal Value As String)
  ' ZoneFullName reads this value, so a change here alters the full name on the next read.
  If (_zoneType Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _zoneType.Equals(Value)) OrElse (Value Is Nothing AndAlso _zoneType IsNot Nothing)) Then
     _zoneType = Value
     _items = Nothing
     OnPropertyChanged("ZoneType")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _zoneType As String
Public Overridable Property ZoneTypeId As Integer
Get
  Return _zoneTypeId
End Get
Set(ByVal Value As Integer)
  If (CObj(_zoneTypeId) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse ((CObj(Value) IsNot Nothing AndAlso Not _zoneTypeId.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_zoneTypeId) IsNot Nothing)) Then
     _zoneTypeId = Value
     _items = Nothing
     OnPropertyChanged("ZoneTypeId")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _zoneTypeId As Integer
Public Overridable Property ZoneExtRef As String
Get
  Return _zoneExtRef
End Get
Set(ByVal Value As String)
  If (_zoneExtRef Is Nothing AndAlso Value IsNot Nothing) OrElse ((Value IsNot Nothing AndAlso Not _zoneExtRef.Equals(Value)) OrElse (Value Is Nothing AndAlso _zoneExtRef IsNot Nothing)) Then
     _zoneExtRef = Value
     _items = Nothing
     OnPropertyChanged("ZoneExtRef")
  End If
End Set
End Property
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _zoneExtRef As String

#End Region

#Region " PropertyInfoCollection(s) "
''' <summary>
''' Builds a fresh list on each call, in the field order used by the constructors and Items.
''' GetProperty yields Nothing for any name here that no longer matches a public property.
''' </summary>
Public Shared Function PropertyInformation() As PropertyInfoCollection
Dim propertyInfoCollection As New PropertyInfoCollection()
Dim objectType As Type = GetType(Zone)
propertyInfoCollection.Add(objectType.GetProperty("ZoneId"))
propertyInfoCollection.Add(objectType.GetProperty("Zone"))
propertyInfoCollection.Add(objectType.GetProperty("ZoneType"))
propertyInfoCollection.Add(objectType.GetProperty("ZoneTypeId"))
propertyInfoCollection.Add(objectType.GetProperty("ZoneExtRef"))
Return propertyInfoCollection
End Function

''' <summary>
''' Returns the same list as PropertyInformation, newly built on each call.
''' </summary>
Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
Return PropertyInformation()
End Function
#End Region

End Class
