' Maps one stored record of a day's open and close times for an entity, holding two child lists
' for order and delivery channels, to and from data readers, dictionaries and copies. Rows flow in
' through EntityChannelTimeList, which creates one EntityChannelTime per row while keeping the
' reader open. Rows flow back out through CreateReader, which exposes only the scalar columns.
' Every property setter clears the shared _items cache, so the next Items read rebuilds it from
' current values. Only the dictionary constructor and the setters fill the two channel lists; the
' reader constructor leaves them Nothing.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data
Imports System.Xml.Serialization

<Serializable()> _
Public Class EntityChannelTime
  Inherits EntityBase

#Region "Properties"
  Public Overridable Property EntityChannelTimeID() As Integer
    Get
      Return _entityChannelTimeID
    End Get
    Set(ByVal value As Integer)
      ' VB's Nothing is 0 for Integer, and AndAlso binds tighter than OrElse, so the test reduces
      ' to "value differs from the field". From 0 to 0 or 7 to 7, nothing happens; 0 to 7 matches
      ' the first clause and 7 to 0 matches the third, so the field changes, the cache resets and
      ' the change is announced.
      If _entityChannelTimeID = Nothing AndAlso value <> Nothing OrElse _entityChannelTimeID <> Nothing AndAlso _entityChannelTimeID.Equals(value) = False OrElse value = Nothing AndAlso _entityChannelTimeID <> Nothing Then
        _entityChannelTimeID = value
        _items = Nothing
        OnPropertyChanged("EntityChannelTimeID")
      End If
    End Set
  End Property
  Public Overridable Property EntityID() As Long
    Get
      Return _entityID
    End Get
    Set(ByVal value As Long)
      If _entityID = Nothing AndAlso value <> Nothing OrElse _entityID <> Nothing AndAlso _entityID.Equals(value) = False OrElse value = Nothing AndAlso _entityID <> Nothing Then
        _entityID = value
        _items = Nothing
        OnPropertyChanged("EntityID")
      End If
    End Set
  End Property
  Public Overridable Property DayOfWeek() As Integer
    Get
      Return _dayOfWeek
    End Get
    Set(ByVal value As Integer)
      If _dayOfWeek = Nothing AndAlso value <> Nothing OrElse _dayOfWeek <> Nothing AndAlso _dayOfWeek.Equals(value) = False OrElse value = Nothing AndAlso _dayOfWeek <> Nothing Then
        _dayOfWeek = value
        _items = Nothing
        OnPropertyChanged("DayOfWeek")
      End If
    End Set
  End Property
  Public Overridable Property OpenTime() As String
    Get
      Return _openTime
    End Get
    Set(ByVal value As String)
      ' Here Nothing means a null reference and Equals compares strings ordinally and
      ' case-sensitively. Going from Nothing to "" counts as a change, while "09:00" to "09:00"
      ' does not.
      If _openTime Is Nothing AndAlso Not value Is Nothing OrElse Not _openTime Is Nothing AndAlso _openTime.Equals(value) = False OrElse value Is Nothing AndAlso Not _openTime Is Nothing Then
        _openTime = value
        _items = Nothing
        OnPropertyChanged("OpenTime")
      End If
    End Set
  End Property
  Public Overridable Property CloseTime() As String
    Get
      Return _closeTime
    End Get
    Set(ByVal value As String)
      If _closeTime Is Nothing AndAlso Not value Is Nothing OrElse Not _closeTime Is Nothing AndAlso _closeTime.Equals(value) = False OrElse value Is Nothing AndAlso Not _closeTime Is Nothing Then
        _closeTime = value
        _items = Nothing
        OnPropertyChanged("CloseTime")
      End If
    End Set
  End Property
  Public Overridable Property OrderChannels() As EntityOrderChannelTimeDetailList
    Get
      Return _orderChannels
    End Get
    Set(ByVal value As EntityOrderChannelTimeDetailList)
      ' The list classes shown here do not override Equals, so a different list with identical
      ' contents still counts as a change and replaces the stored reference.
      If _orderChannels Is Nothing AndAlso Not value Is Nothing OrElse Not _orderChannels Is Nothing AndAlso _orderChannels.Equals(value) = False OrElse value Is Nothing AndAlso Not _orderChannels Is Nothing Then
        _orderChannels = value
        _items = Nothing
        OnPropertyChanged("OrderChannels")
      End If
    End Set
  End Property
  Public Overridable Property DeliveryChannels() As EntityDeliveryChannelTimeDetailList
    Get
      Return _deliveryChannels
    End Get
    Set(ByVal value As EntityDeliveryChannelTimeDetailList)
      If _deliveryChannels Is Nothing AndAlso Not value Is Nothing OrElse Not _deliveryChannels Is Nothing AndAlso _deliveryChannels.Equals(value) = False OrElse value Is Nothing AndAlso Not _deliveryChannels Is Nothing Then
        _deliveryChannels = value
        _items = Nothing
        OnPropertyChanged("DeliveryChannels")
      End If
    End Set
  End Property

  Private _entityChannelTimeID As Integer
  Private _entityID As Long
  Private _dayOfWeek As Integer
  Private _openTime As String
  Private _closeTime As String
  Private _orderChannels As EntityOrderChannelTimeDetailList
  Private _deliveryChannels As EntityDeliveryChannelTimeDetailList
  ''' <summary>
  ''' Lazily built snapshot of every field, read through Items; it stays Nothing until first read
  ''' and is reset by each setter that changes a value.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructor"
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Writes the fields directly, so no change notification fires; the lists passed in are stored by
  ''' reference.
  ''' </summary>
  Public Sub New(ByVal entityChannelTimeID As Integer, ByVal entityID As Long, ByVal dayOfWeek As Integer, ByVal openTime As String, ByVal closeTime As String, ByVal orderChannels As EntityOrderChannelTimeDetailList, ByVal deliveryChannels As EntityDeliveryChannelTimeDetailList)
    _entityChannelTimeID = entityChannelTimeID
    _entityID = entityID
    _dayOfWeek = dayOfWeek
    _openTime = openTime
    _closeTime = closeTime
    _orderChannels = orderChannels
    _deliveryChannels = deliveryChannels
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads only the row the reader currently points at and never fills OrderChannels or
  ''' DeliveryChannels. The fallbacks match the sentinels Empty uses, except that the strings fall
  ''' back to Nothing rather than "". With closeAfterRead True, as in the one-argument overload, the
  ''' reader closes after one row, so multi-row reading must pass False.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    _entityChannelTimeID = MxDataUtility.TryGetValueFromReader(reader, "EntityChannelTimeID", Integer.MinValue)
    _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
    _dayOfWeek = MxDataUtility.TryGetValueFromReader(reader, "DayOfWeek", Integer.MinValue)
    _openTime = MxDataUtility.TryGetValueFromReader(reader, "OpenTime", CType(Nothing, String))
    _closeTime = MxDataUtility.TryGetValueFromReader(reader, "CloseTime", CType(Nothing, String))
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Unlike the reader constructor, this also takes both channel lists and falls back to
  ''' String.Empty for the time strings.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    _entityChannelTimeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityChannelTimeID", Integer.MinValue)
    _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
    _dayOfWeek = MxDataUtility.TryGetValueFromDictionary(dictionary, "DayOfWeek", Integer.MinValue)
    _openTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "OpenTime", String.Empty)
    _closeTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "CloseTime", String.Empty)
    _orderChannels = MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderChannels", CType(Nothing, EntityOrderChannelTimeDetailList))
    _deliveryChannels = MxDataUtility.TryGetValueFromDictionary(dictionary, "DeliveryChannels", CType(Nothing, EntityDeliveryChannelTimeDetailList))
  End Sub

  ''' <summary>
  ''' Goes through the setters, so each value that differs from the new instance's 0 or Nothing
  ''' raises OnPropertyChanged. The channel lists are assigned by reference, so the copy shares them
  ''' with source.
  ''' </summary>
  Public Sub New(ByVal source As EntityChannelTime)
    With source
      Me.EntityChannelTimeID = .EntityChannelTimeID
      Me.EntityID = .EntityID
      Me.DayOfWeek = .DayOfWeek
      Me.OpenTime = .OpenTime
      Me.CloseTime = .CloseTime
      Me.OrderChannels = .OrderChannels
      Me.DeliveryChannels = .DeliveryChannels
    End With
  End Sub

#End Region

#Region "Methods"
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Value-type fields are boxed into the dictionary when it is built, so later field changes
      ' show only after a setter clears the cache.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("EntityChannelTimeID", _entityChannelTimeID)
        _items.Add("EntityID", _entityID)
        _items.Add("DayOfWeek", _dayOfWeek)
        _items.Add("OpenTime", _openTime)
        _items.Add("CloseTime", _closeTime)
        _items.Add("OrderChannels", _orderChannels)
        _items.Add("DeliveryChannels", _deliveryChannels)
      End If
      Return _items
    End Get
  End Property

  'Hold a copy of the empty.
  Private Shared _empty As EntityChannelTime
  Public Shared ReadOnly Property Empty() As EntityChannelTime
    Get
      ' Built once and then handed to every caller as the same shared instance. Its setters store
      ' Integer.MinValue and String.Empty because those differ from the defaults, while the lists
      ' stay Nothing.
      If _empty Is Nothing Then
        Dim emptyInstance As New EntityChannelTime
        With emptyInstance
          .EntityChannelTimeID = Integer.MinValue
          .EntityID = Long.MinValue
          .DayOfWeek = Integer.MinValue
          .OpenTime = String.Empty
          .CloseTime = String.Empty
          .OrderChannels = Nothing
          .DeliveryChannels = Nothing
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim propertyInfoList As New PropertyInfoCollection()
    With GetType(EntityChannelTime)
      propertyInfoList.Add(.GetProperty("EntityChannelTimeID"))
      propertyInfoList.Add(.GetProperty("EntityID"))
      propertyInfoList.Add(.GetProperty("DayOfWeek"))
      propertyInfoList.Add(.GetProperty("OpenTime"))
      propertyInfoList.Add(.GetProperty("CloseTime"))
      propertyInfoList.Add(.GetProperty("OrderChannels"))
      propertyInfoList.Add(.GetProperty("DeliveryChannels"))
    End With
    Return propertyInfoList
  End Function

  ''' <summary>
  ''' Leaves out the two list properties, so CreateReader exposes the same five columns the reader
  ''' constructor consumes.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Dim propertyInfoList As New PropertyInfoCollection()
    With GetType(EntityChannelTime)
      propertyInfoList.Add(.GetProperty("EntityChannelTimeID"))
      propertyInfoList.Add(.GetProperty("EntityID"))
      propertyInfoList.Add(.GetProperty("DayOfWeek"))
      propertyInfoList.Add(.GetProperty("OpenTime"))
      propertyInfoList.Add(.GetProperty("CloseTime"))
    End With
    Return propertyInfoList
  End Function
#End Region

End Class

<Serializable()> _
Public Class EntityChannelTimeList
  Inherits List(Of EntityChannelTime)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' An empty reader yields an empty list. The Finally block closes the reader only when
  ''' closeAfterRead is True, even if building a row throws part-way through.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Try
      While reader.Read()
        Me.Add(New EntityChannelTime(reader, False))
      End While
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then
          reader.Close()
        End If
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Builds a new list typed as the base class that holds the same element references.
  ''' </summary>
  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(Me.ToArray)
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityChannelTime)
    Return New MxBusinessObjectDataReader(Of EntityChannelTime)(Me, EntityChannelTime.ReaderPropertyInformation())
  End Function
  ''' <summary>
  ''' Each element is copied through the copy constructor, but the copies still share their channel
  ''' lists with the originals.
  ''' </summary>
  Public Function Copy() As EntityChannelTimeList
    Dim list As New EntityChannelTimeList()
    For Each item As EntityChannelTime In Me
      list.Add(New EntityChannelTime(item))
    Next
    Return list
  End Function

End Class
