' Represents one link row of three integer IDs: a configuration zone template ID, a zone ID and a
' configuration template ID. Instances come from explicit values, from the current row of a data
' reader, or from a dictionary, with Integer.MinValue supplied as the default for reader and
' dictionary fields. Empty is a shared instance with all three IDs set to that value. Setting a
' property to a new value raises a change notification and drops the cached Items dictionary,
' which is rebuilt from the fields on the next read, and PropertyInformation names the three
' properties for reader-based access.
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports Brinofen.Common.Xml
Imports Brinofen.Common.Domain.Validation
Imports RENVATEC.Utilities

< System.[Serializable]() > _
Public Class ConfigurationZoneTemplate
	Inherits EntityBase

#Region " Private/Protected Data "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _configurationZoneTemplateID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _zoneID As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _configurationTemplateID As Integer
  ''' <summary>
  ''' Lazily built snapshot of the ID values for Items; Nothing means it must be rebuilt.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)
  
#End Region

#Region " Public Properties "

  Public Overridable Property ConfigurationZoneTemplateID() As Integer
    Get
      Return _configurationZoneTemplateID
    End Get
    Set(ByVal value As Integer)
      ' Integer is a value type, so CObj never yields Nothing and the whole test reduces to "value
      ' differs from the current field". Assigning the same value raises no event and keeps the
      ' cached Items. A new value clears the cache because Items holds boxed copies taken when it
      ' was built.
      If CObj(Me._configurationZoneTemplateID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._configurationZoneTemplateID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._configurationZoneTemplateID) IsNot Nothing) Then
        Me._configurationZoneTemplateID = Value
        Me._items = Nothing
        OnPropertyChanged("ConfigurationZoneTemplateID")
      End If
    End Set
  End Property
  Public Overridable Property ZoneID() As Integer
    Get
      Return _zoneID
    End Get
    Set(ByVal value As Integer)
      If CObj(Me._zoneID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._zoneID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._zoneID) IsNot Nothing) Then
        Me._zoneID = Value
        Me._items = Nothing
        OnPropertyChanged("ZoneID")
      End If
    End Set
  End Property
  Public Overridable Property ConfigurationTemplateID() As Integer
    Get
      Return _configurationTemplateID
    End Get
    Set(ByVal value As Integer)
      If CObj(Me._configurationTemplateID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._configurationTemplateID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._configurationTemplateID) IsNot Nothing) Then
        Me._configurationTemplateID = Value
        Me._items = Nothing
        OnPropertyChanged("ConfigurationTemplateID")
      End If
    End Set
  End Property

#End Region

#Region " Constructors "

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Assigns the fields directly, so no PropertyChanged event is raised.
  ''' </summary>
  Public Sub New(ByVal configurationZoneTemplateID As Integer,ByVal zoneID As Integer,ByVal configurationTemplateID As Integer)
    Me._configurationZoneTemplateID = configurationZoneTemplateID
    Me._zoneID = zoneID
    Me._configurationTemplateID = configurationTemplateID
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    'For Lists of business objects, we always want to close the reader
    'at the data access layer.
    Me.New(reader,True)
  End Sub

  ''' <summary>
  ''' Reads only the reader's current row and does not call Read. With closeAfterRead True the
  ''' reader is closed right after, which is why the list classes pass False while looping.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Me._configurationZoneTemplateID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ConfigurationZoneTemplateID", Integer.MinValue)
    Me._zoneID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneID", Integer.MinValue)
    Me._configurationTemplateID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ConfigurationTemplateID", Integer.MinValue)
    If closeAfterRead Then reader.Close()
  End Sub

  ''' <summary>
  ''' Looks up the same three keys as the reader constructor, with Integer.MinValue as the fallback
  ''' for each.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    Me._configurationZoneTemplateID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationZoneTemplateID", Integer.MinValue)
    Me._zoneID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneID", Integer.MinValue)
    Me._configurationTemplateID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationTemplateID", Integer.MinValue)
  End Sub

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' XmlIgnore keeps this derived view out of XML serialization; the ID values still travel through
  ''' the public read/write properties.
  ''' </summary>
  <Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      If Me._items Is Nothing Then
        Me._items = New Dictionary(Of String, Object)
        Me._items.Add("ConfigurationZoneTemplateID", _configurationZoneTemplateID)
        Me._items.Add("ZoneID", _zoneID)
        Me._items.Add("ConfigurationTemplateID", _configurationTemplateID)
      End If
      Return Me._items
    End Get
  End Property

#End Region

#Region " Static Methods "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As ConfigurationZoneTemplate
  ''' <summary>
  ''' Built once on first access and then returned as the same object to every caller, so changing
  ''' its properties changes it for all of them. Going through the setters, each ID moves from 0 to
  ''' Integer.MinValue, which raises PropertyChanged once per property.
  ''' </summary>
  Public Shared ReadOnly Property [Empty]() As ConfigurationZoneTemplate
    Get
      If _empty Is Nothing Then
        Dim emptyInstance As New ConfigurationZoneTemplate()
        With emptyInstance
          .ConfigurationZoneTemplateID = Integer.MinValue
          .ZoneID = Integer.MinValue
          .ConfigurationTemplateID = Integer.MinValue
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Builds a new collection by reflection on each call. The names must match the property names
  ''' exactly, since GetProperty returns Nothing for an unknown name.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim propertyInfoCollection As New PropertyInfoCollection()
    Dim classType As Type = GetType(ConfigurationZoneTemplate)

    propertyInfoCollection.Add(classType.GetProperty("ConfigurationZoneTemplateID"))
    propertyInfoCollection.Add(classType.GetProperty("ZoneID"))
    propertyInfoCollection.Add(classType.GetProperty("ConfigurationTemplateID"))
    Return propertyInfoCollection
  End Function

  ''' <summary>
  ''' The reader view uses the same three properties.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function

#End Region

End Class
