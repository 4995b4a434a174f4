' Represents a brand as an ID and a name. It can be loaded from a data reader row, a dictionary,
' another Brand or explicit values. Setters drop the cached Items dictionary so it is rebuilt from
' current fields, and raise PropertyChanged only on a real change. A shared Empty instance and a
' reflection-based property list serve list readers such as BrandList.CreateReader.
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Reflection

<Serializable()> _
Public Class Brand
	Inherits EntityBase

	Private _brandID As Integer

	Public Overridable Property BrandID() As Integer
		Get
			Return _brandID
		End Get
		Set(ByVal value As Integer)
			' The Items cache is cleared on every assignment, even when the value is unchanged;
			' only an actual change raises PropertyChanged.
			Me._items = Nothing
			If Me._brandID <> value Then
				Me._brandID = value
				Me.OnPropertyChanged("BrandID")
			End If
		End Set
	End Property

	Private _brand As String

	Public Overridable Property Brand() As String
		Get
			Return _brand
		End Get
		Set(ByVal value As String)
			Me._items = Nothing
			If Me._brand <> value Then
				Me._brand = value
				Me.OnPropertyChanged("Brand")
			End If
		End Set
	End Property

	Public Sub New()
	End Sub

	Public Sub New(ByVal brandID As Integer, ByVal brand As String)
		Me._brandID = brandID
		Me._brand = brand
	End Sub

	''' <summary>
	''' Reads only the row the reader is already on and by default closes the reader afterwards.
	''' BrandList passes False so that it can keep calling Read. Integer.MinValue is the fallback
	''' ID.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Me._brandID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "BrandID", Integer.MinValue)
		Me._brand = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Brand", Nothing)

		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses String.Empty rather than Nothing as the name fallback, unlike the reader constructor.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		Me._brandID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "BrandID", Integer.MinValue)
		Me._brand = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Brand", String.Empty)
	End Sub

	''' <summary>
	''' Goes through the setters, so each differing value raises PropertyChanged on the new
	''' instance.
	''' </summary>
	Public Sub New(ByVal source As Brand)
		Me.BrandID = source.BrandID
		Me.Brand = source.Brand
	End Sub

	Private _items As Dictionary(Of String, Object)

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("BrandID", Me._brandID)
				_items.Add("Brand", Me._brand)
			End If
			Return _items
		End Get
	End Property

	Private Shared _empty As Brand

	''' <summary>
	''' Built once on first read and shared by every caller, with BrandID set to Integer.MinValue
	''' and an empty name; a change made to it is seen everywhere.
	''' </summary>
	Public Shared ReadOnly Property Empty() As Brand
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New Brand()
				With emptyInstance
					.BrandID = Integer.MinValue
					.Brand = String.Empty
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property

	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim _info As New PropertyInfoCollection
		Dim _type As Type = GetType(Brand)
		_info.Add(_type.GetProperty("BrandID"))
		_info.Add(_type.GetProperty("Brand"))
		Return _info
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

End Class
