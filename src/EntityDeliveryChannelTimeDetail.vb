' Holds one delivery-channel time detail row as four fields with change notification, plus a
' name-to-value cache behind the Items override. Most constructors fill the fields directly, so
' they raise no events. The copy constructor goes through the setters instead. Any setter that
' receives a different value clears the cache, so the next Items read rebuilds it. Shared members
' give a lazily built Empty instance and the reflected property set that the list type's
' CreateReader uses.
Imports System.Xml.Serialization

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


<Serializable()> Public Class EntityDeliveryChannelTimeDetail
  Inherits EntityBase

#Region " Constants & Fields "


#Region " EntityChannelTimeID "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityChannelTimeID As Integer
  ''' <summary>Identificador de su Entidad</summary>
  ''' <remarks>PK</remarks>
  Public Overridable Property EntityChannelTimeID() As Integer
    Get
      Return _entityChannelTimeID
    End Get
    Set(ByVal value As Integer)
      ' An equal value leaves the cache and listeners untouched, while a new value drops _items so
      ' Items is rebuilt with it.
      If Not _entityChannelTimeID.Equals(value) Then
        _entityChannelTimeID = value
        _items = Nothing
        OnPropertyChanged("EntityChannelTimeID")
      End If
    End Set
  End Property

#End Region

#Region " DeliveryChannelID "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryChannelID As Integer
  ''' <summary>Canal de entrega</summary>
  ''' <remarks>Clave foranea</remarks>
  Public Overridable Property DeliveryChannelID() As Integer
    Get
      Return _deliveryChannelID
    End Get
    Set(ByVal value As Integer)
      If Not _deliveryChannelID.Equals(value) Then
        _deliveryChannelID = value
        _items = Nothing
        OnPropertyChanged("DeliveryChannelID")
      End If
    End Set
  End Property

#End Region

#Region " Name "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _name As String
  Public Overridable Property Name() As String
    Get
      Return _name
    End Get
    Set(ByVal value As String)
      ' The three clauses cover Nothing to text, text to different text, and text to Nothing.
      ' Because of short-circuiting, _name.Equals is never reached while _name is Nothing. Nothing
      ' to Nothing, or "A" to "A", raises no event.
      If (_name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _name.Equals(value)) OrElse (value Is Nothing AndAlso _name IsNot Nothing) Then
        _name = value
        _items = Nothing
        OnPropertyChanged("Name")
      End If
    End Set
  End Property

#End Region

#Region " Status "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As Boolean
  Public Overridable Property Status() As Boolean
    Get
      Return _status
    End Get
    Set(ByVal value As Boolean)
      If Not _status.Equals(value) Then
        _status = value
        _items = Nothing
        OnPropertyChanged("Status")
      End If
    End Set
  End Property

#End Region

  <NonSerialized(), DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As EntityDeliveryChannelTimeDetail
  ''' <summary>
  ''' Lazily filled cache behind Items; Nothing means it must be rebuilt from the fields.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)
#End Region

#Region " Constructors "


  Public Sub New()
  End Sub

  Public Sub New(ByVal entityChannelTimeID As Integer, ByVal deliveryChannelID As Integer, ByVal name As String, ByVal status As Boolean)
    Me._entityChannelTimeID = entityChannelTimeID
    Me._deliveryChannelID = deliveryChannelID
    Me._name = name
    Me._status = status
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads only the row the reader is already on and never calls Read itself. The defaults passed
  ''' are Integer.MinValue for both IDs, Nothing for Name, and Nothing for Status, which as a
  ''' Boolean is False.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Me._entityChannelTimeID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EntityChannelTimeID", Integer.MinValue)
    Me._deliveryChannelID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DeliveryChannelID", Integer.MinValue)
    Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
    Me._status = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Status", Nothing)
    If closeAfterRead Then reader.Close()
  End Sub

  Public Sub New(ByVal dictionary As System.Collections.IDictionary)
    Me._entityChannelTimeID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EntityChannelTimeID", Integer.MinValue)
    Me._deliveryChannelID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DeliveryChannelID", Integer.MinValue)
    ' Unlike the reader constructor, the default passed for Name here is String.Empty rather than
    ' Nothing.
    Me._name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
    Me._status = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Status", Nothing)
  End Sub

  ''' <summary>
  ''' Goes through the setters, so each value that differs from a new object's 0, Nothing or False
  ''' raises OnPropertyChanged. For example, copying ID 7 raises it, while copying Status False does
  ''' not.
  ''' </summary>
  Public Sub New(ByVal source As EntityDeliveryChannelTimeDetail)
    Me.EntityChannelTimeID = source.EntityChannelTimeID
    Me.DeliveryChannelID = source.DeliveryChannelID
    Me.Name = source.Name
    Me.Status = source.Status
  End Sub

#End Region

#Region " Overridden "

  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Keys match the property names, and the values are those of the fields at the moment the
      ' cache is built.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("EntityChannelTimeID", _entityChannelTimeID)
        _items.Add("DeliveryChannelID", _deliveryChannelID)
        _items.Add("Name", _name)
        _items.Add("Status", _status)
      End If
      Return _items
    End Get
  End Property

#End Region

#Region " Shared Factories "

  Public Shared ReadOnly Property Empty() As EntityDeliveryChannelTimeDetail
    Get
      ' Built on first read and then shared by every caller. Integer.MinValue in both IDs and
      ' String.Empty in Name mark the empty instance.
      If _empty Is Nothing Then
        Dim emptyInstance As New EntityDeliveryChannelTimeDetail
        With emptyInstance
          .EntityChannelTimeID = Integer.MinValue
          .DeliveryChannelID = Integer.MinValue
          .Name = String.Empty
          .Status = Nothing
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property


  ''' <summary>
  ''' Reflects the four properties in a fixed order into a new collection on each call.
  ''' ReaderPropertyInformation returns this same set.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim pic As New PropertyInfoCollection
    With GetType(EntityDeliveryChannelTimeDetail)
      pic.Add(.GetProperty("EntityChannelTimeID"))
      pic.Add(.GetProperty("DeliveryChannelID"))
      pic.Add(.GetProperty("Name"))
      pic.Add(.GetProperty("Status"))
    End With
    Return pic
  End Function

  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function
#End Region

End Class
