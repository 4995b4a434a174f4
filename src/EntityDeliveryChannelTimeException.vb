' Holds one delivery-channel time exception row as four fields with change notification, and
' caches them in a dictionary rebuilt on demand by the Items override. Fields come straight from
' arguments, the current IDataReader row or an IDictionary without events, while the copy
' constructor uses the setters and can raise them. A setter that sees a new value drops the cache,
' and shared members supply a lazily created Empty instance and the reflected property set for
' CreateReader.
Imports System.Xml.Serialization

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> Public Class EntityDeliveryChannelTimeException
  Inherits EntityBase

#Region " Constants & Fields "

#Region " EntityTimeExceptionID "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityTimeExceptionID As Integer
  ''' <summary>Identificador de su Entidad</summary>
  ''' <remarks>PK</remarks>
  Public Overridable Property EntityTimeExceptionID() As Integer
    Get
      Return _entityTimeExceptionID
    End Get
    Set(ByVal value As Integer)
      ' Only a real change clears _items and notifies, so setting the same ID twice does nothing
      ' the second time.
      If Not _entityTimeExceptionID.Equals(value) Then
        _entityTimeExceptionID = value
        _items = Nothing
        OnPropertyChanged("EntityTimeExceptionID")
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
      ' Covers Nothing to text, text to other text, and text to Nothing. OrElse and AndAlso ensure
      ' _name.Equals runs only when _name holds a value. Setting Nothing over Nothing, or "B" over
      ' "B", changes nothing.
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

  <NonSerialized(), DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As EntityDeliveryChannelTimeException
  ''' <summary>
  ''' Cached Items dictionary; each changing setter resets it to Nothing so it reflects current
  ''' fields.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)
#End Region

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal entityTimeExceptionID As Integer, ByVal deliveryChannelID As Integer, ByVal name As String, ByVal status As Boolean)
    Me._entityTimeExceptionID = entityTimeExceptionID
    Me._deliveryChannelID = deliveryChannelID
    Me._name = name
    Me._status = status
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Takes values from the row the reader is positioned on, without advancing it. It passes
  ''' Integer.MinValue for the IDs, Nothing for Name, and Nothing for Status, which becomes False as
  ''' a Boolean.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    Me._entityTimeExceptionID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EntityTimeExceptionID", Integer.MinValue)
    Me._deliveryChannelID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DeliveryChannelID", Integer.MinValue)
    Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
    Me._status = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Status", Nothing)
    If closeAfterRead Then reader.Close()
  End Sub

  Public Sub New(ByVal dictionary As System.Collections.IDictionary)
    Me._entityTimeExceptionID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EntityTimeExceptionID", Integer.MinValue)
    Me._deliveryChannelID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DeliveryChannelID", Integer.MinValue)
    ' Here the Name default is String.Empty, not the Nothing used by the reader constructor.
    Me._name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
    Me._status = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Status", Nothing)
  End Sub

  ''' <summary>
  ''' Assigns through the setters, so only values differing from a fresh object's 0, Nothing or
  ''' False fire OnPropertyChanged. For example, a source with DeliveryChannelID 3 fires it, while
  ''' one with Status False does not.
  ''' </summary>
  Public Sub New(ByVal source As EntityDeliveryChannelTimeException)
    Me.EntityTimeExceptionID = source.EntityTimeExceptionID
    Me.DeliveryChannelID = source.DeliveryChannelID
    Me.Name = source.Name
    Me.Status = source.Status
  End Sub

#End Region

#Region " Overridden "

  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Built from the fields under keys equal to the property names, then reused until a setter
      ' clears it.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("EntityTimeExceptionID", _entityTimeExceptionID)
        _items.Add("DeliveryChannelID", _deliveryChannelID)
        _items.Add("Name", _name)
        _items.Add("Status", _status)
      End If
      Return _items
    End Get
  End Property

#End Region

#Region " Shared Factories "

  Public Shared ReadOnly Property Empty() As EntityDeliveryChannelTimeException
    Get
      ' Created once and returned to all later callers. Integer.MinValue IDs and an empty Name
      ' identify it.
      If _empty Is Nothing Then
        Dim emptyInstance As New EntityDeliveryChannelTimeException
        With emptyInstance
          .EntityTimeExceptionID = Integer.MinValue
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
  ''' Gets the four properties by reflection, in this order, into a fresh collection each time.
  ''' ReaderPropertyInformation returns the same set.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim pic As New PropertyInfoCollection
    With GetType(EntityDeliveryChannelTimeException)
      pic.Add(.GetProperty("EntityTimeExceptionID"))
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
