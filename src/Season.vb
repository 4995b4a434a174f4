Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' A sales season (SalesItem.SeasonID points at it); SeasonCollection keys it by SeasonID.
''' </summary>
<Serializable()> _
Public Class Season
	Inherits EntityBase

	Private _seasonID As Nullable(Of Integer)

	Public Overridable Property SeasonID() As Nullable(Of Integer)
		Get
			Return _seasonID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			If (Not _seasonID.HasValue AndAlso value.HasValue) OrElse (_seasonID.HasValue AndAlso Not _seasonID.Equals(value)) Then
				Me._seasonID = value
				Me.OnPropertyChanged("SeasonID")
				Me._items = Nothing
			End If
		End Set
	End Property

	Private _name As String

	Public Overridable Property Name() As String
		Get
			Return _name
		End Get
		Set(ByVal value As String)
			If Me._name <> value Then
				Me._name = value
				Me.OnPropertyChanged("Name")
				Me._items = Nothing
			End If
		End Set
	End Property

	Public ReadOnly Property Key() As Nullable(Of Integer)
		Get
			Return Me.SeasonID
		End Get
	End Property

	Public Sub New()
	End Sub

	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Me._seasonID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "SeasonID", Nothing)
		Me._name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
		If closeAfterRead Then reader.Close()
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		Me._seasonID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "SeasonID", Nothing)
		Me._name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
	End Sub

	Private _items As Dictionary(Of String, Object)

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("SeasonID", Me._seasonID)
				_items.Add("Name", Me._name)
			End If
			Return _items
		End Get
	End Property

	Private Shared _empty As Season

	Public Shared ReadOnly Property Empty() As Season
		Get
			If _empty Is Nothing Then
				_empty = New Season()
				_empty.Name = String.Empty
			End If
			Return _empty
		End Get
	End Property

	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim _info As New PropertyInfoCollection
		Dim _type As Type = GetType(Season)
		_info.Add(_type.GetProperty("SeasonID"))
		_info.Add(_type.GetProperty("Name"))
		Return _info
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

End Class
