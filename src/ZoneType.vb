' Zone type record with change-notifying properties, a cached Items dictionary, reflection
' metadata for data readers, and a derived IntelliZoneName. Setters act only when the value really
' changes: they store it, clear the Items cache and raise OnPropertyChanged. Constructors write
' fields directly and raise nothing. PropertyInformation lists the six properties that
' ZoneTypeList.CreateReader hands to MxBusinessObjectDataReader, and IntelliZoneName combines
' ZoneType with IsAutoZone.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

<Serializable()> _
Public Class ZoneType
    Inherits EntityBase

    ''' <summary>
    ''' Each member takes its own bit, City 1 and Ownership 2, so the two can be combined with Or to
    ''' give 3; the EnumDescription text is attached per member.
    ''' </summary>
    Public Enum ZoneTypes
        <EnumDescription("City")> _
        City = 1 << 0
        <EnumDescription("Ownership")> _
        Ownership = 1 << 1
    End Enum

    Private _zoneTypeId As Integer
    Private _zoneType As String
    Private _zoneCategory As String
    Private _displayName As String
    Private _isAutoZone As Integer
    Private _zoneTypeExtRef As Integer

    Public Overridable Property ZoneTypeId As Integer
        Get
            Return _zoneTypeId
        End Get
        Set(ByVal value As Integer)
            ' Integer fields use Equals, so assigning the current value neither clears the cache
            ' nor raises a change.
            If Not _zoneTypeId.Equals(value) Then
                _zoneTypeId = value
                _items = Nothing
                OnPropertyChanged("ZoneTypeId")
            End If
        End Set
    End Property

    Public Overridable Property ZoneType As String
        Get
            Return _zoneType
        End Get
        Set(ByVal value As String)
            ' The three clauses cover Nothing to text, text to different text, and text to
            ' Nothing. When the field is Nothing and value is not, the first clause is true and
            ' OrElse skips the second, so Equals is never called on Nothing. Both Nothing means no
            ' change. The comparison is case-sensitive, so "City" to "city" counts as a change.
            If (_zoneType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _zoneType.Equals(value)) OrElse (value Is Nothing AndAlso _zoneType IsNot Nothing) Then
                _zoneType = value
                _items = Nothing
                OnPropertyChanged("ZoneType")
            End If
        End Set
    End Property

    Public Overridable Property ZoneCategory As String
        Get
            Return _zoneCategory
        End Get
        Set(ByVal value As String)
            ' Same three-way change test as ZoneType, applied to the category.
            If (_zoneCategory Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _zoneCategory.Equals(value)) OrElse (value Is Nothing AndAlso _zoneCategory IsNot Nothing) Then
                _zoneCategory = value
                _items = Nothing
                OnPropertyChanged("ZoneCategory")
            End If
        End Set
    End Property

    Public Overridable Property DisplayName As String
        Get
            Return _displayName
        End Get
        Set(ByVal value As String)
            If (_displayName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _displayName.Equals(value)) OrElse (value Is Nothing AndAlso _displayName IsNot Nothing) Then
                _displayName = value
                _items = Nothing
                OnPropertyChanged("DisplayName")
            End If
        End Set
    End Property

    Public Overridable Property IsAutoZone As Integer
        Get
            Return _isAutoZone
        End Get
        Set(ByVal value As Integer)
            ' Only the value 1 switches IntelliZoneName to its suffixed form; other values stored
            ' here, including Integer.MinValue from a missing column, read as not automatic.
            If Not _isAutoZone.Equals(value) Then
                _isAutoZone = value
                _items = Nothing
                OnPropertyChanged("IsAutoZone")
            End If
        End Set
    End Property

    Public Overridable Property ZoneTypeExtRef As Integer
        Get
            Return _zoneTypeExtRef
        End Get
        Set(ByVal value As Integer)
            If Not _zoneTypeExtRef.Equals(value) Then
                _zoneTypeExtRef = value
                _items = Nothing
                OnPropertyChanged("ZoneTypeExtRef")
            End If
        End Set
    End Property

#Region "Constructors"


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal zoneTypeId As Integer, ByVal zoneType As String, ByVal zoneCategory As String, ByVal displayName As String, ByVal isAutoZone As Integer, ByVal zoneTypeExtRef As Integer)
        _zoneTypeId = zoneTypeId
        _zoneType = zoneType
        _zoneCategory = zoneCategory
        _displayName = displayName
        _isAutoZone = isAutoZone
        _zoneTypeExtRef = zoneTypeExtRef
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row without calling Read; missing columns give Integer.MinValue for
    ''' numbers and Nothing for strings. The one-argument overload closes the reader afterwards,
    ''' while ZoneTypeList passes False to keep reading rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _zoneTypeId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneTypeId", Integer.MinValue)
        _zoneType = DataHelper.TryGetValueFromReader(Of String)(reader, "ZoneType", Nothing)
        _zoneCategory = DataHelper.TryGetValueFromReader(Of String)(reader, "ZoneCategory", Nothing)
        _displayName = DataHelper.TryGetValueFromReader(Of String)(reader, "DisplayName", Nothing)
        _isAutoZone = DataHelper.TryGetValueFromReader(Of Integer)(reader, "IsAutoZone", Integer.MinValue)
        _zoneTypeExtRef = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneTypeExtRef", Integer.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Missing string keys default to String.Empty here, not Nothing as in the reader constructor,
    ''' so the two paths can yield different values for the same gap.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _zoneTypeId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneTypeId", Integer.MinValue)
        _zoneType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ZoneType", String.Empty)
        _zoneCategory = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ZoneCategory", String.Empty)
        _displayName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DisplayName", String.Empty)
        _isAutoZone = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "IsAutoZone", Integer.MinValue)
        _zoneTypeExtRef = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneTypeExtRef", Integer.MinValue)
    End Sub

#End Region

    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt from the fields whenever a setter has cleared it; keys match the property
            ' names.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("ZoneTypeId", _zoneTypeId)
                _items.Add("ZoneType", _zoneType)
                _items.Add("ZoneCategory", _zoneCategory)
                _items.Add("DisplayName", _displayName)
                _items.Add("IsAutoZone", _isAutoZone)
                _items.Add("ZoneTypeExtRef", _zoneTypeExtRef)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As ZoneType

    Public Shared ReadOnly Property Empty() As ZoneType
        Get
            ' Filled through the setters, and every one of these values differs from the field
            ' defaults, so each assignment calls OnPropertyChanged on this new instance. The
            ' result is then shared by every caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New ZoneType
                With emptyInstance
                    .ZoneTypeId = Integer.MinValue
                    .ZoneType = String.Empty
                    .ZoneCategory = String.Empty
                    .DisplayName = String.Empty
                    .IsAutoZone = Integer.MinValue
                    .ZoneTypeExtRef = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up each property by name through reflection in a fixed order and builds a new
    ''' collection on each call; a renamed property makes GetProperty return Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim t As Type = GetType(ZoneType)
        pic.Add(t.GetProperty("ZoneTypeId"))
        pic.Add(t.GetProperty("ZoneType"))
        pic.Add(t.GetProperty("ZoneCategory"))
        pic.Add(t.GetProperty("DisplayName"))
        pic.Add(t.GetProperty("IsAutoZone"))
        pic.Add(t.GetProperty("ZoneTypeExtRef"))
        Return pic
    End Function

    ''' <summary>
    ''' Same list as PropertyInformation; CreateReader on ZoneTypeList uses this one.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

    ''' <summary>
    ''' For the Shared "Standardized" zones, an IntelliZone name is the same as its zone type e.g. "City"
    ''' For the non-standardized, Notional Zones of "Locations", IntelliZones are "Auto Zones". 
    ''' An IntelliZone name is the Zone Type name suffixed with " (Intelli)"
    ''' </summary>
    ''' <value>string – the IntelliZone name</value>
    Public ReadOnly Property IntelliZoneName As String
        Get
            ' IsAutoZone 1 with ZoneType "City" gives "City (Intelli)"; any other IsAutoZone
            ' returns ZoneType unchanged, Nothing included.
            If Not Me.IsAutoZone = 1 Then
                Return Me.ZoneType
            Else
                Return String.Format("{0} (Intelli)", Me.ZoneType)
            End If
        End Get
    End Property

End Class
