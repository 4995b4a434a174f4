' Plain menu entry with an ID, name, path, URL and SSL value, built from explicit values, a reader
' row or a dictionary. Setters store the value unconditionally and only clear the cached Items
' dictionary, with no change notification. Items and Empty rebuild and share state in the same way
' as the custom item class.
Imports System.Data
Imports System.Xml.Serialization
Imports System.Web.HttpUtility
Imports Brinofen.Common.Configuration
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class MenuItem
	Inherits MxBusinessObject

	#Region "additional properties and methods"

	''' <summary>
	''' Returns the Path and Name properites as an easy single string
	''' </summary>
	Public ReadOnly Property PathAndName() As String
		Get
			' E.g. Path "Main" and Name "Home" give "Main: Home"; a Nothing Path gives ": Home".
			Return String.Format("{0}: {1}", Me.Path, Me.Name)
		End Get
	End Property

	#End Region

	Private _menuItemID As Int64
	Public Property MenuItemID() As Int64
		Get
			Return Me._menuItemID
		End Get
		Set(ByVal Value As Int64)
			' Clears the cache even when the value is unchanged, because there is no comparison
			' here; the other setters behave the same way.
			Me._menuItemID = Value
			Me._items = Nothing
		End Set
	End Property
	Private _name As String
	Public Property Name() As String
		Get
			Return Me._name
		End Get
		Set(ByVal Value As String)
			Me._name = Value
			Me._items = Nothing
		End Set
	End Property
	Private _path As String
	Public Property Path() As String
		Get
			Return Me._path
		End Get
		Set(ByVal Value As String)
			Me._path = Value
			Me._items = Nothing
		End Set
	End Property
	Private _uRL As String
	Public Property URL() As String
		Get
			Return Me._uRL
		End Get
		Set(ByVal Value As String)
			Me._uRL = Value
			Me._items = Nothing
		End Set
	End Property
	Private _sSL As Int32
	Public Property SSL() As Int32
		Get
			Return Me._sSL
		End Get
		Set(ByVal Value As Int32)
			Me._sSL = Value
			Me._items = Nothing
		End Set
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal menuItemID As Int64, ByVal name As String, ByVal path As String, ByVal uRL As String, ByVal sSL As Int32)
		Me._menuItemID = menuItemID
		Me._name = name
		Me._path = path
		Me._uRL = uRL
		Me._sSL = sSL
	End Sub

	''' <summary>
	''' Copies the reader's current row without calling Read. The optional flag defaults to True and
	''' then closes the reader, so loops over rows must pass False. Missing strings fall back to
	''' Nothing here but to String.Empty in the dictionary constructor.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Me._menuItemID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "MenuItemID", System.Int64.MinValue)
		Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
		Me._path = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Path", Nothing)
		Me._uRL = MxDataUtility.TryGetValueFromReader(Of String)(reader, "URL", Nothing)
		Me._sSL = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "SSL", System.Int32.MinValue)
		If (closeAfterRead) Then reader.Close()
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		Me._menuItemID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "MenuItemID", System.Int64.MinValue)
		Me._name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
		Me._path = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Path", String.Empty)
		Me._uRL = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "URL", String.Empty)
		Me._sSL = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "SSL", System.Int32.MinValue)
	End Sub

	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Rebuilt from the five fields whenever a setter has reset _items; the keys match the
			' names used by both loading constructors.
			If (_items Is Nothing) Then
				_items = New Dictionary(Of String, Object)
				_items.Add("MenuItemID", Me._menuItemID)
				_items.Add("Name", Me._name)
				_items.Add("Path", Me._path)
				_items.Add("URL", Me._uRL)
				_items.Add("SSL", Me._sSL)
			End If
			Return _items
		End Get
	End Property

	Private Shared _empty As MenuItem
	Public Shared ReadOnly Property Empty() As MenuItem
		Get
			' Created once and shared by all callers. It is filled through the setters, which here
			' only clear its cache.
			If (_empty Is Nothing) Then
				Dim emptyInstance As New MenuItem()
				With emptyInstance
					.MenuItemID = System.Int64.MinValue
					.Name = String.Empty
					.Path = String.Empty
					.URL = String.Empty
					.SSL = System.Int32.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
End Class
