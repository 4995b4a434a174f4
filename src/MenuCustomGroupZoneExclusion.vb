' Holds a Long group ID and an Integer zone ID in an EntityBase entity that can be built from two
' values, the current row of an IDataReader, an IDictionary or another instance. Setters store
' only a changed value, clear the cached Items map and raise OnPropertyChanged. The value, reader
' and dictionary constructors write the fields directly and raise nothing. Empty shares one
' instance holding the same MinValue markers the reader and dictionary constructors pass, and
' PropertyInformation names both properties for the list's CreateReader.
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
Public Class MenuCustomGroupZoneExclusion
    Inherits EntityBase

#Region " Private Members "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _menuCustomGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _zoneID As Integer

#End Region

#Region " Public Properties "

    Public Overridable Property MenuCustomGroupID() As Long
        Get
            Return _menuCustomGroupID
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long never yields Nothing, so only the Equals test decides. Assigning 7
            ' over 7 does nothing; assigning 8 stores it, clears _items so the next Items read
            ' shows 8, and raises the change notice.
            If (CObj(_menuCustomGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _menuCustomGroupID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_menuCustomGroupID) IsNot Nothing)) Then
                _menuCustomGroupID = value
                _items = Nothing
                OnPropertyChanged("MenuCustomGroupID")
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
    Public Sub New(ByVal menuCustomGroupID As Long, ByVal zoneID As Integer)

        _menuCustomGroupID = menuCustomGroupID
        _zoneID = zoneID
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is already on and never calls Read itself. Long.MinValue and
    ''' Integer.MinValue are passed as the defaults, matching Empty. The list constructor passes
    ''' False here so the reader stays open for later rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _menuCustomGroupID = DataHelper.TryGetValueFromReader(Of Long)(reader, "MenuCustomGroupID", Long.MinValue)
        _zoneID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneID", Integer.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _menuCustomGroupID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MenuCustomGroupID", Long.MinValue)
        _zoneID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneID", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' Uses the setters, so copying a source whose ID is 5 raises a change notice for that
    ''' property. A source value of 0 matches the new field and raises none.
    ''' </summary>
    Public Sub New(ByVal source As MenuCustomGroupZoneExclusion)
        MenuCustomGroupID = source.MenuCustomGroupID
        ZoneID = source.ZoneID
    End Sub

#End Region

#Region " Change Tracking "

    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built from the fields on first read and kept until a changing setter resets _items;
            ' callers receive the cached dictionary itself.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("MenuCustomGroupID", _menuCustomGroupID)
                _items.Add("ZoneID", _zoneID)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region " Empty Object Pattern "

    Public Shared ReadOnly Property Empty() As MenuCustomGroupZoneExclusion

        Get
            ' Created on first access and then returned to every caller, so changing the returned
            ' instance changes what all later callers see.
            If _empty Is Nothing Then
                Dim emptyInstance As New MenuCustomGroupZoneExclusion()

                With emptyInstance
                    .MenuCustomGroupID = Long.MinValue
                    .ZoneID = Integer.MinValue

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MenuCustomGroupZoneExclusion

#End Region

#Region " Property Information "

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim propertyInfoCollection As New PropertyInfoCollection()
        Dim type As Type = GetType(MenuCustomGroupZoneExclusion)

        propertyInfoCollection.Add(type.GetProperty("MenuCustomGroupID"))
        propertyInfoCollection.Add(type.GetProperty("ZoneID"))

        Return propertyInfoCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()
    End Function

#End Region

End Class
