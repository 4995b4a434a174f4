' Holds one price template row: a sales item's price for a delivery channel, its group and display
' text, and an optional map of prices keyed by channel. An instance is built from explicit values,
' from the current row of a data reader, from a name-keyed dictionary, or by copying another
' instance. Each property setter acts only on a real change: it stores the value, drops the cached
' Items dictionary so the next read rebuilds it, and raises OnPropertyChanged. The shared Empty
' instance and the shared property lists describe the same ten fields, with the reader list
' leaving out PriceByChannel.
#Region " Namespaces "

Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.System

#End Region

Namespace Sales

<Serializable()> Public Class PriceTemplateDetail
	Inherits EntityBase

	' Used for filling
	Sub New()
	End Sub

	''' <summary>
	''' Fields are assigned directly rather than through the setters, so no change notifications
	''' fire; the priceByChannel reference is stored as given, so the caller and this object share
	''' one dictionary.
	''' </summary>
	Sub New(ByVal priceTemplateID As Integer, ByVal salesItemID As Long, ByVal deliveryChannelTypeID As Short, _
							ByVal groupID As Long, ByVal salesItemGroup As String, ByVal itemCode As String, ByVal description As String, _
							ByVal price As Decimal, ByVal title As String, ByVal priceByChannel As SortedDictionary(Of Short, Decimal))
		_priceTemplateID = priceTemplateID
		_salesItemID = salesItemID
		_deliveryChannelTypeID = deliveryChannelTypeID
		_groupID = groupID
		_salesItemGroup = salesItemGroup
		_itemCode = itemCode
		_description = description
		_price = price
		_title = title
		_priceByChannel = priceByChannel
	End Sub

	''' <summary>
	''' Closes the reader once the row is read, so a caller walking several rows must use the
	''' overload below with closeAfterRead set to False.
	''' </summary>
	Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' The last argument of each call is the fallback handed to the helper: MinValue of the type
	''' for numbers and Nothing for strings. PriceByChannel is not read here and stays Nothing,
	''' which is why ReaderPropertyInformation omits it.
	''' </summary>
	Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		_priceTemplateID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PriceTemplateID", System.Int32.MinValue)
		_salesItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemID", System.Int64.MinValue)
		_deliveryChannelTypeID = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "DeliveryChannelTypeID", System.Int16.MinValue)
		_groupID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "GroupID", System.Int64.MinValue)
		_salesItemGroup = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemGroup", CType(Nothing, String))
		_itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", CType(Nothing, String))
		_description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", CType(Nothing, String))
		_price = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Price", System.Decimal.MinValue)
		_title = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Title", CType(Nothing, String))

		' After closing, the reader can no longer be advanced by the caller.
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Unlike the reader path, string fallbacks here are String.Empty rather than Nothing, and
	''' PriceByChannel is also looked up. The keys are the same names that Items uses.
	''' </summary>
	Sub New(ByVal dictionary As IDictionary)
		_priceTemplateID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PriceTemplateID", System.Int32.MinValue)
		_salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", System.Int64.MinValue)
		_deliveryChannelTypeID = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "DeliveryChannelTypeID", System.Int16.MinValue)
		_groupID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "GroupID", System.Int64.MinValue)
		_salesItemGroup = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemGroup", String.Empty)
		_itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
		_description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		_price = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Price", System.Decimal.MinValue)
		_title = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
		_priceByChannel = MxDataUtility.TryGetValueFromDictionary(Of SortedDictionary(Of Short, Decimal))( _
														dictionary, "PriceByChannel", Nothing _
														)
	End Sub

	''' <summary>
	''' Copies through the public setters, so a notification is raised for each value that differs
	''' from the new object's defaults. PriceByChannel is copied as a reference, so both objects
	''' share one dictionary.
	''' </summary>
	Public Sub New(ByVal source As PriceTemplateDetail)
		Me.PriceTemplateID = source.PriceTemplateID
		Me.SalesItemID = source.SalesItemID
		Me.DeliveryChannelTypeID = source.DeliveryChannelTypeID
		Me.GroupID = source.GroupID
		Me.SalesItemGroup = source.SalesItemGroup
		Me.ItemCode = source.ItemCode
		Me.Description = source.Description
		Me.Price = source.Price
		Me.Title = source.Title
		Me.PriceByChannel = source.PriceByChannel
	End Sub

	''' <summary>
	''' For example, ItemCode "A1" and Description "Chair" give "A1 : Chair"; a Nothing part joins
	''' as an empty string, giving " : Chair".
	''' </summary>
	Public ReadOnly Property SalesItemCodeDescription() As String
		Get
			Return Me.ItemCode & " : " & Me.Description
		End Get
	End Property
#Region " Data Properties "


	''' <summary>
	''' Lazily built name-to-value snapshot of all ten fields. It stays valid only because every
	''' setter resets it to Nothing on change. Constructors write fields directly, but the cache is
	''' still Nothing at that point, so it cannot go stale.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Value-type fields are boxed when the snapshot is built, so later field changes do
			' not show until the cache is rebuilt. PriceByChannel is stored by reference.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("PriceTemplateID", _priceTemplateID)
				_items.Add("SalesItemID", _salesItemID)
				_items.Add("DeliveryChannelTypeID", _deliveryChannelTypeID)
				_items.Add("GroupID", _groupID)
				_items.Add("SalesItemGroup", _salesItemGroup)
				_items.Add("ItemCode", _itemCode)
				_items.Add("Description", _description)
				_items.Add("Price", _price)
				_items.Add("Title", _title)
				_items.Add("PriceByChannel", _priceByChannel)
			End If

			Return _items
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _priceTemplateID As Integer
	Public Overridable Property PriceTemplateID() As Integer
		Get
			Return _priceTemplateID
		End Get
		Set(ByVal value As Integer)
			' Comparing first means that assigning an equal value neither clears the cache nor
			' raises a notification.
			If _priceTemplateID <> value Then
				_priceTemplateID = value
				_items = Nothing
				OnPropertyChanged("PriceTemplateID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemID As Long
	Public Overridable Property SalesItemID() As Long
		Get
			Return _salesItemID
		End Get
		Set(ByVal value As Long)
			If _salesItemID <> value Then
				_salesItemID = value
				_items = Nothing
				OnPropertyChanged("SalesItemID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryChannelTypeID As Short
	Public Overridable Property DeliveryChannelTypeID() As Short
		Get
			Return _deliveryChannelTypeID
		End Get
		Set(ByVal value As Short)
			If _deliveryChannelTypeID <> value Then
				_deliveryChannelTypeID = value
				_items = Nothing
				OnPropertyChanged("DeliveryChannelTypeID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _groupID As Long
	Public Overridable Property GroupID() As Long
		Get
			Return _groupID
		End Get
		Set(ByVal value As Long)
			If _groupID <> value Then
				_groupID = value
				_items = Nothing
				OnPropertyChanged("GroupID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemGroup As String
	Public Overridable Property SalesItemGroup() As String
		Get
			Return _salesItemGroup
		End Get
		Set(ByVal value As String)
			' The three cases cover a change from Nothing to a value, a change between two
			' different strings, and a change from a value to Nothing. Two Nothings count as no
			' change. String.Equals is ordinal and case-sensitive, so "abc" to "ABC" counts as a
			' change.
			If (_salesItemGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _salesItemGroup.Equals(value)) OrElse (value Is Nothing AndAlso _salesItemGroup IsNot Nothing) Then
				_salesItemGroup = value
				_items = Nothing
				OnPropertyChanged("SalesItemGroup")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
	Public Overridable Property ItemCode() As String
		Get
			Return _itemCode
		End Get
		Set(ByVal value As String)
			' Same three-way null-aware comparison as SalesItemGroup.
			If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
				_itemCode = value
				_items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
	Public Overridable Property Description() As String
		Get
			Return _description
		End Get
		Set(ByVal value As String)
			If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
				_description = value
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _price As Decimal
	Public Overridable Property Price() As Decimal
		Get
			Return _price
		End Get
		Set(ByVal value As Decimal)
			' Decimal comparison is by value, so 1.0 and 1.00 are equal and assigning one over the
			' other raises nothing.
			If _price <> value Then
				_price = value
				_items = Nothing
				OnPropertyChanged("Price")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _title As String
	Public Overridable Property Title() As String
		Get
			Return _title
		End Get
		Set(ByVal value As String)
			If (_title Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse (value Is Nothing AndAlso _title IsNot Nothing) Then
				_title = value
				_items = Nothing
				OnPropertyChanged("Title")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _priceByChannel As SortedDictionary(Of Short, Decimal)
	Public Overridable Property PriceByChannel() As SortedDictionary(Of Short, Decimal)
		Get
			Return _priceByChannel
		End Get
		Set(ByVal value As SortedDictionary(Of Short, Decimal))
			' SortedDictionary does not override Equals, so this compares references. A different
			' dictionary with identical entries still counts as a change. Editing the current
			' dictionary in place neither clears the cache nor raises a notification.
			If (_priceByChannel Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _priceByChannel.Equals(value)) OrElse (value Is Nothing AndAlso _priceByChannel IsNot Nothing) Then
				_priceByChannel = value
				_items = Nothing
				OnPropertyChanged("PriceByChannel")
			End If
		End Set
	End Property

#End Region

#Region " List Item Class Helpers "
	''' <summary>
	''' Created on first access and then returned for every later call, so all callers share one
	''' instance.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As PriceTemplateDetail
	Public Shared ReadOnly Property Empty() As PriceTemplateDetail
		Get
			' Numbers are set to MinValue of their type, strings to String.Empty and
			' PriceByChannel to Nothing. These match the dictionary constructor's fallbacks, not
			' the reader's Nothing strings.
			If _empty Is Nothing Then
				Dim emptyInstance As New PriceTemplateDetail()
				With emptyInstance
					.PriceTemplateID = System.Int32.MinValue
					.SalesItemID = System.Int64.MinValue
					.DeliveryChannelTypeID = System.Int16.MinValue
					.GroupID = System.Int64.MinValue
					.SalesItemGroup = String.Empty
					.ItemCode = String.Empty
					.Description = String.Empty
					.Price = System.Decimal.MinValue
					.Title = String.Empty
					.PriceByChannel = Nothing
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Lists the properties through reflection in the same order as the Items keys. GetProperty
	''' returns Nothing if a name here stops matching a property, so these strings must be kept in
	''' step with any renamed property.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim properties As PropertyInfoCollection = New PropertyInfoCollection()
		With GetType(PriceTemplateDetail)
			properties.Add(.GetProperty("PriceTemplateID"))
			properties.Add(.GetProperty("SalesItemID"))
			properties.Add(.GetProperty("DeliveryChannelTypeID"))
			properties.Add(.GetProperty("GroupID"))
			properties.Add(.GetProperty("SalesItemGroup"))
			properties.Add(.GetProperty("ItemCode"))
			properties.Add(.GetProperty("Description"))
			properties.Add(.GetProperty("Price"))
			properties.Add(.GetProperty("Title"))
			properties.Add(.GetProperty("PriceByChannel"))
		End With
		Return properties
	End Function

	''' <summary>
	''' Same list as PropertyInformation minus PriceByChannel, matching exactly the columns the
	''' reader constructor reads.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Dim properties As PropertyInfoCollection = New PropertyInfoCollection()
		With GetType(PriceTemplateDetail)
			properties.Add(.GetProperty("PriceTemplateID"))
			properties.Add(.GetProperty("SalesItemID"))
			properties.Add(.GetProperty("DeliveryChannelTypeID"))
			properties.Add(.GetProperty("GroupID"))
			properties.Add(.GetProperty("SalesItemGroup"))
			properties.Add(.GetProperty("ItemCode"))
			properties.Add(.GetProperty("Description"))
			properties.Add(.GetProperty("Price"))
			properties.Add(.GetProperty("Title"))
		End With
		Return properties
	End Function

#End Region

End Class

End Namespace
