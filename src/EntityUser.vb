' Holds one entity-to-user link with default and temporary flags, loaded from the current row of a
' data reader, from a dictionary, or set directly. Each setter clears the cached name/value
' dictionary so that Items rebuilds it from the fields on the next read. PropertyInformation lists
' the same four properties for reader-style access, and Empty hands out one shared placeholder
' whose IDs are Long.MinValue.
Imports System.Collections.Generic
Imports System.Reflection
Imports RENVATEC.Utilities

#Region " EntityUser Class "

<Serializable()> _
Public Class EntityUser
	Inherits MxBusinessObject

	#Region " Public Properties "

	Public Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set(ByVal value As Long)
			_entityID = value
			' Dropping the cache here is what keeps Items in step; a field changed without this
			' would leave Items reporting the old value.
			_items = Nothing
		End Set
	End Property

	Public Property UserID() As Long
		Get
			Return _userID
		End Get
		Set(ByVal value As Long)
			_userID = value
			_items = Nothing
		End Set
	End Property

	Public Property IsDefault() As Boolean
		Get
			Return _isDefault
		End Get
		Set(ByVal value As Boolean)
			_isDefault = value
			_items = Nothing
		End Set
	End Property

	Public Property IsTemporary() As Boolean
		Get
			Return _isTemporary
		End Get
		Set(ByVal value As Boolean)
			_isTemporary = value
			_items = Nothing
		End Set
	End Property

	#End Region

	#Region " Constructors "

	Public Sub New()
	End Sub

	Public Sub New(ByVal entityID As Long, ByVal userID As Long, ByVal isDefault As Boolean, ByVal isTemporary As Boolean)
		_entityID = entityID
		_userID = userID
		_isDefault = isDefault
		_isTemporary = isTemporary
	End Sub

	''' <summary>
	''' Reads only the row the reader already sits on and never calls Read; absent values fall back
	''' to Long.MinValue or False. With the default closeAfterRead the reader is closed after this
	''' one row, so list loaders pass False.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		_userID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "UserID", Long.MinValue)
		_isDefault = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsDefault", False)
		_isTemporary = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsTemporary", False)

		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		_userID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Long.MinValue)
		_isDefault = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsDefault", False)
		_isTemporary = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsTemporary", False)
	End Sub

	#End Region

	#Region " Private Fields "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _userID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _isDefault As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _isTemporary As Boolean
	Private _items As Dictionary(Of String, Object)

	#End Region

	#Region " Methods "

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built once and then reused; the returned dictionary is the cached instance itself,
			' and its keys match the property names used in PropertyInformation.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("EntityID", _entityID)
				_items.Add("UserID", _userID)
				_items.Add("IsDefault", _isDefault)
				_items.Add("IsTemporary", _isTemporary)
			End If
			Return _items
		End Get
	End Property

	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim pic As PropertyInfoCollection = New PropertyInfoCollection
		Dim typ As Type = GetType(EntityUser)

		' GetProperty returns Nothing if one of these names stops matching a public property, so
		' renames must be made here too.
		pic.Add(typ.GetProperty("EntityID"))
		pic.Add(typ.GetProperty("UserID"))
		pic.Add(typ.GetProperty("IsDefault"))
		pic.Add(typ.GetProperty("IsTemporary"))
		Return pic
	End Function

	#End Region

	#Region " Data Entity "

	#Region " Fields "

	#End Region

	#Region " Shared "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As EntityUser
	Public Shared ReadOnly Property Empty() As EntityUser
		Get
			' Created on first use and then shared, so changing a property on Empty changes it for
			' every later caller.
			If _empty Is Nothing Then
				Dim emptyInstance As New EntityUser
				With emptyInstance
					.EntityID = Long.MinValue
					.UserID = Long.MinValue
					.IsDefault = False
					.IsTemporary = False
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property		

	#End Region

	#End Region

End Class

#End Region
