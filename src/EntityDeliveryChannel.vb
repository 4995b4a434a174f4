' Holds one delivery-channel record (entity ID, channel type ID, channel string), filled from an
' argument list, the current record of an IDataReader, an IDictionary or another instance. Each
' setter stores only a changed value, clears the cached Items dictionary so its next read rebuilds
' from the fields, and raises OnPropertyChanged. Empty returns one shared instance holding marker
' values. PropertyInformation supplies the reflected properties that the list class hands to its
' data reader.
Imports System
Imports System.Data
Imports System.Reflection
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Common.Globalization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Partial Public Class EntityDeliveryChannel
	Inherits EntityBase

	Public Sub New()
	End Sub

	Public Sub New( _
	 ByVal entityID As Long, _
	 ByVal deliveryChannelTypeID As Short, _
	 ByVal deliveryChannel As String)

		_entityID = entityID
		_deliveryChannelTypeID = deliveryChannelTypeID
		_deliveryChannel = deliveryChannel

	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads the reader's current record without calling Read, so the caller must position it
	''' first. A missing ID falls back to MinValue and a missing channel to Nothing. With
	''' closeAfterRead True, which the one-argument overload passes, the reader is closed after this
	''' single record.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		_entityID = reader.TryGetValueFromReader("EntityID", System.Int64.MinValue)
		_deliveryChannelTypeID = reader.TryGetValueFromReader("DeliveryChannelTypeID", System.Int16.MinValue)
		_deliveryChannel = reader.TryGetValueFromReader("DeliveryChannel", CType(Nothing, System.String))
		If closeAfterRead Then reader.Close()
	End Sub

	Public Sub New(dictionary As IDictionary)
		_entityID = dictionary.TryGetValueFromDictionary("EntityID", System.Int64.MinValue)
		_deliveryChannelTypeID = dictionary.TryGetValueFromDictionary("DeliveryChannelTypeID", System.Int16.MinValue)
		' Unlike the reader overload, a missing channel key here yields String.Empty rather than
		' Nothing.
		_deliveryChannel = dictionary.TryGetValueFromDictionary("DeliveryChannel", System.String.Empty)
	End Sub

	Public Sub New(source As EntityDeliveryChannel)
			'this is an example of a 1 table object with all the tables columns
			EntityID = source.EntityID
			DeliveryChannelTypeID = source.DeliveryChannelTypeID
			DeliveryChannel = source.DeliveryChannel
	End Sub

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _deliveryChannelTypeID As Short
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _deliveryChannel As String

	Public Overridable Property EntityID As Long
		Get
			Return _entityID
		End Get
		Set(value As Long)
			If Not _entityID.Equals(value) Then
				_entityID = value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	Public Overridable Property DeliveryChannelTypeID As Short
		Get
			Return _deliveryChannelTypeID
		End Get
		Set(value As Short)
			If Not _deliveryChannelTypeID.Equals(value) Then
				_deliveryChannelTypeID = value
				_items = Nothing
				OnPropertyChanged("DeliveryChannelTypeID")
			End If
		End Set
	End Property

	Public Overridable Property DeliveryChannel As String
		Get
			Return _deliveryChannel
		End Get
		Set(value As String)
			' Null-aware change test. Nothing to "A" matches the first clause, and OrElse stops
			' there, so Equals is never called on Nothing. "A" to Nothing matches the third
			' clause. "A" to "A" matches none, so no event is raised. String.Equals is ordinal, so
			' "a" to "A" counts as a change.
			If (_deliveryChannel Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _deliveryChannel.Equals(value)) OrElse (value Is Nothing AndAlso _deliveryChannel IsNot Nothing) Then
				_deliveryChannel = value
				_items = Nothing
				OnPropertyChanged("DeliveryChannel")
			End If
		End Set
	End Property

	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Built on the first read after construction or after any setter cleared it, keyed by
			' property name with the field values of that moment.
			If (_items Is Nothing) Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("EntityID", _entityID)
				_items.Add("DeliveryChannelTypeID", _deliveryChannelTypeID)
				_items.Add("DeliveryChannel", _deliveryChannel)
			End If
			Return _items
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As EntityDeliveryChannel
	Public Shared ReadOnly Property Empty As EntityDeliveryChannel
		Get
			' Created lazily through the setters, with MinValue IDs and an empty channel as the
			' no-record markers; every later call returns that same instance.
			If (_empty Is Nothing) Then
				Dim emptyInstance As New EntityDeliveryChannel()
				With emptyInstance
					.EntityID = System.Int64.MinValue
					.DeliveryChannelTypeID = System.Int16.MinValue
					.DeliveryChannel = System.String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property


	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim info = New PropertyInfoCollection()
		With GetType(EntityDeliveryChannel)
			info.Add(.GetProperty("EntityID"))
			info.Add(.GetProperty("DeliveryChannelTypeID"))
			info.Add(.GetProperty("DeliveryChannel"))
		End With
		Return info
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return EntityDeliveryChannel.PropertyInformation()
	End Function

End Class
