' Represents one order channel entry under a day's time record, with its owning time ID, its
' channel ID, a name and a Boolean status. It is loaded from a data reader row, a dictionary or
' another instance, and EntityOrderChannelTimeDetailList reads whole result sets with the reader
' kept open between rows. Setters invalidate the cached Items dictionary. Both property-info
' functions return all four properties, so CreateReader exposes every field.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class EntityOrderChannelTimeDetail
  Inherits EntityBase

#Region "Properties"
  Public Overridable Property EntityChannelTimeID() As Integer
    Get
      Return _entityChannelTimeID
    End Get
    Set(ByVal value As Integer)
      ' With Integer, Nothing equals 0, so this fires only when the new value differs; 0 to 0 is
      ' ignored and 0 to 5 counts as a change.
      If _entityChannelTimeID = Nothing AndAlso value <> Nothing OrElse _entityChannelTimeID <> Nothing AndAlso _entityChannelTimeID.Equals(value) = False OrElse value = Nothing AndAlso _entityChannelTimeID <> Nothing Then
        _entityChannelTimeID = value
        _items = Nothing
        OnPropertyChanged("EntityChannelTimeID")
      End If
    End Set
  End Property
  Public Overridable Property OrderChannelID() As Integer
    Get
      Return _orderChannelID
    End Get
    Set(ByVal value As Integer)
      If _orderChannelID = Nothing AndAlso value <> Nothing OrElse _orderChannelID <> Nothing AndAlso _orderChannelID.Equals(value) = False OrElse value = Nothing AndAlso _orderChannelID <> Nothing Then
        _orderChannelID = value
        _items = Nothing
        OnPropertyChanged("OrderChannelID")
      End If
    End Set
  End Property
  Public Overridable Property Name() As String
    Get
      Return _name
    End Get
    Set(ByVal value As String)
      ' A change from Nothing to "" is a change, and the comparison is case-sensitive, so "Web" to
      ' "web" also counts.
      If _name Is Nothing AndAlso Not value Is Nothing OrElse Not _name Is Nothing AndAlso _name.Equals(value) = False OrElse value Is Nothing AndAlso Not _name Is Nothing Then
        _name = value
        _items = Nothing
        OnPropertyChanged("Name")
      End If
    End Set
  End Property
  Public Overridable Property Status() As Boolean
    Get
      Return _status
    End Get
    Set(ByVal value As Boolean)
      ' For Boolean, Nothing is False. False to True matches the first clause and True to False
      ' matches the later ones, so any real flip resets the cache and notifies.
      If _status = Nothing AndAlso value <> Nothing OrElse _status <> Nothing AndAlso _status.Equals(value) = False OrElse value = Nothing AndAlso _status <> Nothing Then
        _status = value
        _items = Nothing
        OnPropertyChanged("Status")
      End If
    End Set
  End Property

  Private _entityChannelTimeID As Integer
  Private _orderChannelID As Integer
  Private _name As String
  Private _status As Boolean
  Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructor"
  Public Sub New()
  End Sub

  Public Sub New(ByVal entityChannelTimeID As Integer, ByVal orderChannelID As Integer, ByVal name As String, ByVal status As Boolean)
    _entityChannelTimeID = entityChannelTimeID
    _orderChannelID = orderChannelID
    _name = name
    _status = status
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Status falls back to False and Name falls back to Nothing. Pass closeAfterRead False when more
  ''' rows follow, because True closes the reader after this single row.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    _entityChannelTimeID = MxDataUtility.TryGetValueFromReader(reader, "EntityChannelTimeID", Integer.MinValue)
    _orderChannelID = MxDataUtility.TryGetValueFromReader(reader, "OrderChannelID", Integer.MinValue)
    _name = MxDataUtility.TryGetValueFromReader(reader, "Name", CType(Nothing, String))
    _status = MxDataUtility.TryGetValueFromReader(reader, "Status", False)
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Name falls back to String.Empty here, unlike the Nothing used by the reader constructor.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    _entityChannelTimeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityChannelTimeID", Integer.MinValue)
    _orderChannelID = MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderChannelID", Integer.MinValue)
    _name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
    _status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", False)
  End Sub

  ''' <summary>
  ''' Uses the setters, so only values that differ from the defaults (0, Nothing, False) raise
  ''' notifications.
  ''' </summary>
  Public Sub New(ByVal source As EntityOrderChannelTimeDetail)
    With source
      Me.EntityChannelTimeID = .EntityChannelTimeID
      Me.OrderChannelID = .OrderChannelID
      Me.Name = .Name
      Me.Status = .Status
    End With
  End Sub

#End Region

#Region "Methods"
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' The snapshot holds boxed copies of the fields and is rebuilt only after a setter has
      ' cleared it.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("EntityChannelTimeID", _entityChannelTimeID)
        _items.Add("OrderChannelID", _orderChannelID)
        _items.Add("Name", _name)
        _items.Add("Status", _status)
      End If
      Return _items
    End Get
  End Property

  'Hold a copy of the empty.
  Private Shared _empty As EntityOrderChannelTimeDetail
  Public Shared ReadOnly Property Empty() As EntityOrderChannelTimeDetail
    Get
      ' Created on first access and then shared by all callers; setting Status to False on the
      ' fresh instance changes nothing and raises no event.
      If _empty Is Nothing Then
        Dim emptyInstance As New EntityOrderChannelTimeDetail
        With emptyInstance
          .EntityChannelTimeID = Integer.MinValue
          .OrderChannelID = Integer.MinValue
          .Name = String.Empty
          .Status = False
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim propertyInfoList As New PropertyInfoCollection()
    With GetType(EntityOrderChannelTimeDetail)
      propertyInfoList.Add(.GetProperty("EntityChannelTimeID"))
      propertyInfoList.Add(.GetProperty("OrderChannelID"))
      propertyInfoList.Add(.GetProperty("Name"))
      propertyInfoList.Add(.GetProperty("Status"))
    End With
    Return propertyInfoList
  End Function

  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function
#End Region

End Class

<Serializable()> _
Public Class EntityOrderChannelTimeDetailList
  Inherits List(Of EntityOrderChannelTimeDetail)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Each row becomes one detail with closeAfterRead False; the Finally block closes the reader
  ''' afterwards only when asked to, whether or not an exception occurred.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read()
        Me.Add(New EntityOrderChannelTimeDetail(reader, False))
      End While
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then
          reader.Close()
        End If
      End If
    End Try
  End Sub

  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(Me.ToArray)
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityOrderChannelTimeDetail)
    Return New MxBusinessObjectDataReader(Of EntityOrderChannelTimeDetail)(Me, EntityOrderChannelTimeDetail.ReaderPropertyInformation())
  End Function
  ''' <summary>
  ''' Every element is copied through the copy constructor, giving independent detail objects.
  ''' </summary>
  Public Function Copy() As EntityOrderChannelTimeDetailList
    Dim list As New EntityOrderChannelTimeDetailList()
    For Each item As EntityOrderChannelTimeDetail In Me
      list.Add(New EntityOrderChannelTimeDetail(item))
    Next
    Return list
  End Function

End Class
