' Keeps a Long section ID and an Integer zone ID as an EntityBase entity, created from two values,
' the current IDataReader row, an IDictionary or another instance. Setters write only changed
' values, discard the cached Items map and raise OnPropertyChanged. The value, reader and
' dictionary constructors assign fields directly without notices. Empty gives every caller one
' lazily built instance carrying the MinValue markers also passed by the reader and dictionary
' constructors, and PropertyInformation lists both properties by reflection.
#If DEBUG Then
#End If

Option Strict On
Option Explicit On

Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization

<Serializable()> _
Public Class MenuCustomSectionZoneExclusion
    Inherits EntityBase

#Region " Private Members "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _menuCustomSectionID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneID As Integer

#End Region

#Region " Public Properties "

    Public Overridable Property MenuCustomSectionID() As Long
        Get
            Return _menuCustomSectionID
        End Get
        Set(ByVal value As Long)
            ' Since a boxed Long can never be Nothing, Equals alone decides. Writing 20 over 20 is
            ' ignored; writing 21 stores it, clears _items so Items is rebuilt on its next read,
            ' and raises the notice.
            If (CObj(_menuCustomSectionID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _menuCustomSectionID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_menuCustomSectionID) IsNot Nothing)) Then
                _menuCustomSectionID = value
                _items = Nothing
                OnPropertyChanged("MenuCustomSectionID")
            End If
        End Set
    End Property

    Public Overridable Property ZoneID() As Integer
        Get
            Return _zoneID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_zoneID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _zoneID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_zoneID) IsNot Nothing)) Then
                _zoneID = value
                _items = Nothing
                OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()
        ' Allow empty object
    End Sub
    Public Sub New(ByVal menuCustomSectionID As Long, ByVal zoneID As Integer)

        _menuCustomSectionID = menuCustomSectionID
        _zoneID = zoneID
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Uses the reader's current row and does not advance it, so the caller must have called Read.
    ''' The MinValue defaults match Empty. The list constructor passes False so the reader survives
    ''' for later rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _menuCustomSectionID = DataHelper.TryGetValueFromReader(Of Long)(reader, "MenuCustomSectionID", Long.MinValue)
        _zoneID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneID", Integer.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _menuCustomSectionID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MenuCustomSectionID", Long.MinValue)
        _zoneID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneID", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' Goes through the setters, so a source section ID of 9 raises a notice, while a source value
    ''' of 0 equals the fresh field and raises none.
    ''' </summary>
    Public Sub New(ByVal source As MenuCustomSectionZoneExclusion)
        MenuCustomSectionID = source.MenuCustomSectionID
        ZoneID = source.ZoneID
    End Sub

#End Region

#Region " Change Tracking "

    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Filled from the fields on first access and reused until a changing setter sets
            ' _items to Nothing; the cached dictionary itself is returned.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("MenuCustomSectionID", _menuCustomSectionID)
                _items.Add("ZoneID", _zoneID)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region " Empty Object Pattern "

    Public Shared ReadOnly Property Empty() As MenuCustomSectionZoneExclusion

        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MenuCustomSectionZoneExclusion()

                With emptyInstance
                    .MenuCustomSectionID = Long.MinValue
                    .ZoneID = Integer.MinValue

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MenuCustomSectionZoneExclusion

#End Region

#Region " Property Information "

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim propertyInfoCollection As New PropertyInfoCollection()
        Dim type As Type = GetType(MenuCustomSectionZoneExclusion)

        ' GetProperty matches by name and returns Nothing for a name with no matching property, so
        ' these strings must follow any rename.
        propertyInfoCollection.Add(type.GetProperty("MenuCustomSectionID"))
        propertyInfoCollection.Add(type.GetProperty("ZoneID"))

        Return propertyInfoCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()
    End Function

#End Region

End Class
