' Represents one custom menu section with an ID, name and sort order, plus a translated name
' exposed through ITranslatable. Equality rests on MenuCustomSectionID alone, so two separately
' loaded sections with the same ID compare equal even if their names differ. Loading, Items
' caching and the shared Empty instance follow the MenuItem pattern, and setters only clear the
' cache.
Imports Brinofen.Common.Domain
Imports System.Data
Imports System.Xml.Serialization
Imports System.Web.HttpUtility
Imports RENVATEC.Utilities

''' <summary>
''' MenuSection represents a section in the custom menu.
''' </summary>
<Serializable()> _
Public Class MenuSection
	Inherits MxBusinessObject
	Implements ITranslatable

	''' <summary>
	''' Translated text for Name. No constructor loads it, and it is not part of Items.
	''' </summary>
	Private _translatedName As String
	Public Property TranslatedName() As String
		Get
			Return _translatedName
		End Get
		Set(ByVal value As String)
			_translatedName = value
		End Set
	End Property

	#Region "ITranslatable"
	Public ReadOnly Property ResourceType() As String Implements ITranslatable.ResourceType
		Get
			' Translation category for all sections; ResourceKey identifies the section within it.
			Return "Menu Sections"
		End Get
	End Property

	Public ReadOnly Property ResourceKey() As String Implements ITranslatable.ResourceKey
		Get
			' The ID as text, e.g. section 3 has key "3".
			Return Me.MenuCustomSectionID.ToString
		End Get
	End Property

	Public ReadOnly Property OriginalValue() As String Implements ITranslatable.OriginalValue
		Get
			Return Me.Name
		End Get
	End Property

	Public Property TranslatedValue() As String Implements ITranslatable.TranslatedValue
		Get
			Return Me.TranslatedName
		End Get
		Set(ByVal value As String)
			Me.TranslatedName = value
		End Set
	End Property
	#End Region

	''' <summary>
	''' Determines whether the specified Object is equal to the current Object.
	''' </summary>
	''' <param name="obj">The Object to compare with the current Object.</param>
	''' <returns>True if the specified Object is equal to the current Object; otherwise, False.</returns>
	''' <remarks>
	'''  Two <see cref="MenuSection"/> objects are considered to be equal if they have the same 
	'''  <see cref="MenuCustomSectionID"/>.
	''' </remarks>
	Public Overrides Function Equals(ByVal obj As Object) As Boolean
		' return False if obj is not MenuSection
		If (TypeOf (obj) IsNot MenuSection) Then
			' Nothing also fails the TypeOf test, so Equals(Nothing) returns False.
			Return False
		End If

		' Compares IDs only: section 3 named "News" equals section 3 named "Nieuws". An instance
		' of a subclass also passes the TypeOf test.
		Return (CType(obj, MenuSection).MenuCustomSectionID = MenuCustomSectionID)
	End Function
	Private _menuCustomSectionID As Int64
	Public Property MenuCustomSectionID() As Int64
		Get
			Return Me._menuCustomSectionID
		End Get
		Set(ByVal Value As Int64)
			Me._menuCustomSectionID = Value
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
	Private _sortOrder As Int32
	Public Property SortOrder() As Int32
		Get
			Return Me._sortOrder
		End Get
		Set(ByVal Value As Int32)
			Me._sortOrder = Value
			Me._items = Nothing
		End Set
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal menuCustomSectionID As Int64, ByVal name As String, ByVal sortOrder As Int32)
		Me._menuCustomSectionID = menuCustomSectionID
		Me._name = name
		Me._sortOrder = sortOrder
	End Sub

	''' <summary>
	''' Copies the current row without calling Read. The default True closes the reader after the
	''' three fields are copied, so loops must pass False. The string fallback is Nothing here but
	''' String.Empty from a dictionary.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Me._menuCustomSectionID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "MenuCustomSectionID", System.Int64.MinValue)
		Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
		Me._sortOrder = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "SortOrder", System.Int32.MinValue)
		If (closeAfterRead) Then reader.Close()
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		Me._menuCustomSectionID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "MenuCustomSectionID", System.Int64.MinValue)
		Me._name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
		Me._sortOrder = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "SortOrder", System.Int32.MinValue)
	End Sub

	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Lazily rebuilt from the three fields after any setter has cleared it.
			If (_items Is Nothing) Then
				_items = New Dictionary(Of String, Object)
				_items.Add("MenuCustomSectionID", Me._menuCustomSectionID)
				_items.Add("Name", Me._name)
				_items.Add("SortOrder", Me._sortOrder)
			End If
			Return _items
		End Get
	End Property

	Private Shared _empty As MenuSection
	Public Shared ReadOnly Property Empty() As MenuSection
		Get
			' Shared instance with MinValue ID and order and an empty name. Because Equals
			' compares IDs, any section whose ID is Int64.MinValue, such as one given that
			' fallback while loading, equals Empty.
			If (_empty Is Nothing) Then
				_empty = New MenuSection()
				With _empty
					.MenuCustomSectionID = System.Int64.MinValue
					.Name = String.Empty
					.SortOrder = System.Int32.MinValue
				End With
			End If
			Return _empty
		End Get
	End Property

End Class
