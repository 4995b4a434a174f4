' Holds one zone record of four values and builds it from arguments, the current row of an
' IDataReader, or an IDictionary. Every property setter clears the cached name-value dictionary,
' so Items rebuilds it from the current fields the next time it is read. Empty returns one shared
' instance whose numbers are MinValue and whose strings are empty.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class EntityZone
	Inherits MxBusinessObject

#Region " Class Member Declarations "

	Private _entityID As Int64
	Private _entity As String
   Private _storeNumber As String
   Private _zoneID As Int32

   Private Shared _empty As EntityZone
   ''' <summary>
   ''' Cache behind Items; Nothing means it must be rebuilt.
   ''' </summary>
   Private _items As Dictionary(Of String, Object)
#End Region

#Region " Properties "

	Public Property EntityID() As Int64
		Get
			Return _entityID
		End Get
		Set(ByVal Value As Int64)
			_entityID = Value
       _items = Nothing
     End Set
	End Property

	Public Property Entity() As String
		Get
			Return _entity
		End Get
		Set(ByVal Value As String)
			_entity = Value
       _items = Nothing
     End Set
	End Property

	Public Property StoreNumber() As String
		Get
			Return _storeNumber
		End Get
		Set(ByVal Value As String)
			_storeNumber = Value
       _items = Nothing
     End Set
	End Property

	Public Property ZoneID() As Int32
		Get
			Return _zoneID
		End Get
		Set(ByVal Value As Int32)
			_zoneID = Value
       _items = Nothing
     End Set
	End Property

#End Region

#Region " Constructors "

#Region " Default "
	Public Sub New()
		MyBase.New()
	End Sub


#End Region

#Region " Instance "


	Public Sub New( _
			ByVal entityID As Int64, _
			ByVal entity As String, _
       ByVal storeNumber As String, _
			ByVal zoneID As Int32 _
			)
		MyBase.New()

		_entityID = entityID
		_entity = entity
		_storeNumber = storeNumber
		_zoneID = zoneID

	End Sub

#End Region

#Region " IDataReader "

	''' <summary>
	''' Reads only the row the reader is on now, so the caller must have called Read first. The
	''' fallbacks passed are MinValue for numbers and Nothing for strings. With closeAfterRead left
	''' at True the reader is closed afterwards, so list builders pass False to keep reading rows.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		MyBase.New()

		_entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
		_entity = MxDataUtility.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
     _storeNumber = MxDataUtility.TryGetValueFromReader(reader, "StoreNumber", CType(Nothing, String))
     _zoneID = MxDataUtility.TryGetValueFromReader(reader, "ZoneID", Int32.MinValue)

		If closeAfterRead Then reader.Close()

	End Sub

#End Region

#Region " Hashtable "

	Public Sub New(ByVal dictionary As IDictionary)
		MyBase.New()

		_entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
		' The string fallbacks here are String.Empty, unlike the Nothing passed by the reader
		' constructor.
		_entity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
     _storeNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
     _zoneID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ZoneID", Int32.MinValue)

	End Sub

#End Region

#End Region


	''' <summary>
	''' XmlIgnore keeps this derived dictionary out of XML serialization, while the public
	''' properties carry the data.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get

			If _items Is Nothing Then
         _items = New Dictionary(Of String, Object)

         _items.Add("EntityID", _entityID)
         _items.Add("Entity", _entity)
         _items.Add("StoreNumber", _storeNumber)
         _items.Add("ZoneID", _zoneID)

       End If

			Return _items
		End Get
	End Property

#Region " Shared Properties "

	''' <summary>
	''' Built on first access and reused afterwards; because its setters are public, a change made
	''' to it is seen by every later caller of Empty.
	''' </summary>
	Public Shared ReadOnly Property Empty() As EntityZone
		Get

			If _empty Is Nothing Then
				Dim emptyInstance As New EntityZone

				With emptyInstance
					.EntityID = Int64.MinValue
					.Entity = String.Empty
					.StoreNumber = String.Empty
					.ZoneID = Int32.MinValue
				End With
				_empty = emptyInstance

			End If

			Return _empty

		End Get

	End Property

#End Region

End Class
