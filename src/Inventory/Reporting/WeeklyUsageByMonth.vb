' Holds one row of a usage report: for an entity and period it carries sales, item grouping and
' sort keys, the item's description and unit, and the quantity used, and it derives usage per
' thousand sales from these. Instances come from explicit values, from a data reader, or from a
' dictionary, and each source falls back to MinValue, Nothing or empty-string placeholders when
' DataHelper supplies no value. Property setters store a value and raise change notification only
' when it differs, and each such change drops the cached Items dictionary so that the next read
' rebuilds it from the current fields. A shared Empty instance and a reflection-based property
' list let other code treat the type generically.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace Inventory.Reporting

	<Serializable()> _
	Public Class WeeklyUsageByMonth
		Inherits EntityBase

#Region " Fields "

		''' <summary>
		''' Backing fields are hidden from the debugger's variable views, so each value shows up
		''' only once, through its property.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entityID As Long

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entity As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _periodNo As Integer

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _periodEnd As Date

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _sales As Integer

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _itemGroup As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _groupSortOrder As Integer

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _locationSortOrder As Integer

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _travelPath As Integer

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _description As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _inventoryUnit As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _used As Double

#End Region

#Region " Constructors "

		''' <summary>
		''' Leaves every field at its language default (0, Nothing, Date.MinValue), not at the
		''' placeholders the other constructors use. Empty starts from this constructor and then
		''' sets the placeholders itself.
		''' </summary>
		Public Sub New()
		End Sub
		''' <summary>
		''' Assigns the fields directly and skips the setters, so no change notification is raised
		''' and _items stays Nothing until Items is first read.
		''' </summary>
		Public Sub New(ByVal entityID As Long, ByVal entity As String, ByVal periodNo As Integer, ByVal periodEnd As Date, ByVal sales As Integer, ByVal itemGroup As String, ByVal groupSortOrder As Integer, ByVal locationSortOrder As Integer, ByVal travelPath As Integer, ByVal description As String, ByVal inventoryUnit As String, ByVal used As Double)

			With Me
				._entityID = entityID
				._entity = entity
				._periodNo = periodNo
				._periodEnd = periodEnd
				._sales = sales
				._itemGroup = itemGroup
				._groupSortOrder = groupSortOrder
				._locationSortOrder = locationSortOrder
				._travelPath = travelPath
				._description = description
				._inventoryUnit = inventoryUnit
				._used = used

			End With
		End Sub
		''' <summary>
		''' Passes closeAfterRead as True, so the reader is closed once this single object is
		''' filled. When building one object per row in a loop, use the two-argument overload with
		''' False instead.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)

			Me.New(reader, True)
		End Sub
		''' <summary>
		''' Each column is looked up by name, and the third argument is the fallback given to
		''' DataHelper. The numeric fallbacks are MinValue, and the string fallback is Nothing.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

			With Me
				._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
				._entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
				._periodNo = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", Integer.MinValue)
				._periodEnd = DataHelper.TryGetValueFromReader(Of Date)(reader, "PeriodEnd", MxConstants.DATETIME_NULL)
				._sales = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Sales", Integer.MinValue)
				._itemGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
				._groupSortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "GroupSortOrder", Integer.MinValue)
				._locationSortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LocationSortOrder", Integer.MinValue)
				._travelPath = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TravelPath", Integer.MinValue)
				._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
				._inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
				._used = DataHelper.TryGetValueFromReader(Of Double)(reader, "Used", Double.MinValue)

			End With

			' The reader is closed only after all twelve fields have been read. After that the
			' caller cannot read further rows from it.
			If closeAfterRead Then
				reader.Close()
			End If

		End Sub
		''' <summary>
		''' Uses the same key names as the reader constructor, but the string fields fall back to
		''' String.Empty instead of Nothing. A missing Entity therefore ends up as "" from a
		''' dictionary and as Nothing from a reader.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)

			With Me
				._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
				._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
				._periodNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Integer.MinValue)
				._periodEnd = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "PeriodEnd", MxConstants.DATETIME_NULL)
				._sales = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Sales", Integer.MinValue)
				._itemGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", String.Empty)
				._groupSortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "GroupSortOrder", Integer.MinValue)
				._locationSortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LocationSortOrder", Integer.MinValue)
				._travelPath = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TravelPath", Integer.MinValue)
				._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
				._inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
				._used = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Used", Double.MinValue)

			End With
		End Sub

#End Region

#Region " Properties "

		Public Overridable Property EntityID() As Long
			Get
				Return Me._entityID
			End Get
			Set(ByVal value As Long)

				' Boxing a Long through CObj never gives Nothing, so in practice only the Equals
				' test decides. For example, setting 5 when the field already holds 5 changes
				' nothing and raises no event.
				If CObj(Me._entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._entityID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing) Then
					Me._entityID = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					' _items is cleared before the notification, so any handler that reads Items
					' sees a dictionary rebuilt with the new value.
					Me.OnPropertyChanged("EntityID")
				End If

			End Set
		End Property
		Public Overridable Property Entity() As String
			Get
				Return Me._entity
			End Get
			Set(ByVal value As String)

				' Nothing on either side is handled explicitly before Equals is called, so a
				' Nothing field never throws here. String.Equals is ordinal, so "abc" to "ABC"
				' counts as a change, and so does Nothing to "".
				If Me._entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._entity.Equals(value) OrElse value Is Nothing AndAlso Me._entity IsNot Nothing) Then
					Me._entity = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("Entity")
				End If

			End Set
		End Property
		Public Overridable Property PeriodNo() As Integer
			Get
				Return Me._periodNo
			End Get
			Set(ByVal value As Integer)

				If CObj(Me._periodNo) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._periodNo.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._periodNo) IsNot Nothing) Then
					Me._periodNo = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("PeriodNo")
				End If

			End Set
		End Property
		Public Overridable Property PeriodEnd() As Date
			Get
				Return Me._periodEnd
			End Get
			Set(ByVal value As Date)

				' Dates are compared by Equals, so any difference in ticks, even below one second,
				' counts as a change.
				If CObj(Me._periodEnd) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._periodEnd.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._periodEnd) IsNot Nothing) Then
					Me._periodEnd = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("PeriodEnd")
				End If

			End Set
		End Property
		Public Overridable Property Sales() As Integer
			Get
				Return Me._sales
			End Get
			Set(ByVal value As Integer)

				If CObj(Me._sales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._sales.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._sales) IsNot Nothing) Then
					Me._sales = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("Sales")
				End If

			End Set
		End Property
		Public Overridable Property ItemGroup() As String
			Get
				Return Me._itemGroup
			End Get
			Set(ByVal value As String)

				' This follows the same Nothing-aware ordinal comparison as Entity. Changing only
				' the letter case of a group name still resets Items and notifies listeners.
				If Me._itemGroup Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._itemGroup.Equals(value) OrElse value Is Nothing AndAlso Me._itemGroup IsNot Nothing) Then
					Me._itemGroup = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("ItemGroup")
				End If

			End Set
		End Property
		Public Overridable Property GroupSortOrder() As Integer
			Get
				Return Me._groupSortOrder
			End Get
			Set(ByVal value As Integer)

				If CObj(Me._groupSortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._groupSortOrder.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._groupSortOrder) IsNot Nothing) Then
					Me._groupSortOrder = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("GroupSortOrder")
				End If

			End Set
		End Property
		Public Overridable Property LocationSortOrder() As Integer
			Get
				Return Me._locationSortOrder
			End Get
			Set(ByVal value As Integer)

				If CObj(Me._locationSortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._locationSortOrder.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._locationSortOrder) IsNot Nothing) Then
					Me._locationSortOrder = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("LocationSortOrder")
				End If

			End Set
		End Property
		Public Overridable Property TravelPath() As Integer
			Get
				Return Me._travelPath
			End Get
			Set(ByVal value As Integer)

				If CObj(Me._travelPath) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._travelPath.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._travelPath) IsNot Nothing) Then
					Me._travelPath = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("TravelPath")
				End If

			End Set
		End Property
		Public Overridable Property Description() As String
			Get
				Return Me._description
			End Get
			Set(ByVal value As String)

				If Me._description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._description.Equals(value) OrElse value Is Nothing AndAlso Me._description IsNot Nothing) Then
					Me._description = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("Description")
				End If

			End Set
		End Property
		Public Overridable Property InventoryUnit() As String
			Get
				Return Me._inventoryUnit
			End Get
			Set(ByVal value As String)

				If Me._inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._inventoryUnit.Equals(value) OrElse value Is Nothing AndAlso Me._inventoryUnit IsNot Nothing) Then
					Me._inventoryUnit = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("InventoryUnit")
				End If

			End Set
		End Property
		Public Overridable Property Used() As Double
			Get
				Return Me._used
			End Get
			Set(ByVal value As Double)

				' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises only one
				' notification. Values that differ only by rounding count as changes.
				If CObj(Me._used) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._used.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._used) IsNot Nothing) Then
					Me._used = value
					'Any code to reset calculated properties goes here.
					Me._items = Nothing
					Me.OnPropertyChanged("Used")
				End If

			End Set
		End Property
		''' <summary>
		''' Gives usage per thousand sales and is recomputed on every read. It is not stored, not in
		''' Items, and not in PropertyInformation.
		''' </summary>
		Public ReadOnly Property UPT As Double
			Get
				Dim usagePerThousand As Double

				' If either value is zero the result is 0, which avoids the Infinity or NaN that
				' Double division by a zero Sales would give. And evaluates both sides, which has
				' no effect here because both are plain property reads.
				If Used <> 0 And Sales <> 0 Then
					' Sales is widened to Double before dividing, so no integer truncation occurs.
					' For example, Used 12.5 and Sales 500 give 12.5 / 500 = 0.025, times 1000 =
					' 25.
					usagePerThousand = (Used / Sales) * 1000
				Else
					usagePerThousand = 0
				End If

				Return usagePerThousand
			End Get
		End Property

#End Region

#Region " Shared "

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As WeeklyUsageByMonth
		''' <summary>
		''' Built on first access and kept in a shared field, so every caller gets the same object.
		''' Setting a property on it changes what every later caller of Empty sees.
		''' </summary>
		Public Shared ReadOnly Property Empty() As WeeklyUsageByMonth
			Get
				If _empty Is Nothing Then
					Dim emptyInstance As New WeeklyUsageByMonth()

					' Values go through the setters, which raises change notifications on the new
					' instance before anything has subscribed to it. Because the defaults differ
					' from these placeholders (for example 0 against Long.MinValue), each setter
					' stores its value.
					emptyInstance.EntityID = Long.MinValue
					emptyInstance.Entity = String.Empty
					emptyInstance.PeriodNo = Integer.MinValue
					emptyInstance.PeriodEnd = MxConstants.DATETIME_NULL
					emptyInstance.Sales = Integer.MinValue
					emptyInstance.ItemGroup = String.Empty
					emptyInstance.GroupSortOrder = Integer.MinValue
					emptyInstance.LocationSortOrder = Integer.MinValue
					emptyInstance.TravelPath = Integer.MinValue
					emptyInstance.Description = String.Empty
					emptyInstance.InventoryUnit = String.Empty
					emptyInstance.Used = Double.MinValue

					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Builds a new collection on every call, in declaration order. GetProperty returns Nothing
		''' for a name that matches no public property, so renaming a property means updating its
		''' string here as well.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim collection As New PropertyInfoCollection()
			Dim dataType As Type = GetType(WeeklyUsageByMonth)

			collection.Add(dataType.GetProperty("EntityID"))
			collection.Add(dataType.GetProperty("Entity"))
			collection.Add(dataType.GetProperty("PeriodNo"))
			collection.Add(dataType.GetProperty("PeriodEnd"))
			collection.Add(dataType.GetProperty("Sales"))
			collection.Add(dataType.GetProperty("ItemGroup"))
			collection.Add(dataType.GetProperty("GroupSortOrder"))
			collection.Add(dataType.GetProperty("LocationSortOrder"))
			collection.Add(dataType.GetProperty("TravelPath"))
			collection.Add(dataType.GetProperty("Description"))
			collection.Add(dataType.GetProperty("InventoryUnit"))
			collection.Add(dataType.GetProperty("Used"))

			Return collection
		End Function
		''' <summary>
		''' Returns the same list as PropertyInformation, because each listed property is read from
		''' a reader column of the same name.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

#Region " Dictionaries "

		''' <summary>
		''' Cached name-to-value view of the fields. Every setter resets it to Nothing when its
		''' value changes, and Items rebuilds it lazily.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
		''' <summary>
		''' Left out of XML serialization, since XmlSerializer cannot handle a generic Dictionary
		''' and the values repeat the serialized properties.
		''' </summary>
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get

				' Value-type fields are boxed into the dictionary as copies. The same dictionary
				' is returned until a setter clears it, and changing the dictionary's entries does
				' not change the fields.
				If Me._items Is Nothing Then
					Me._items = New Dictionary(Of String, Object)
					Me._items.Add("EntityID", Me._entityID)
					Me._items.Add("Entity", Me._entity)
					Me._items.Add("PeriodNo", Me._periodNo)
					Me._items.Add("PeriodEnd", Me._periodEnd)
					Me._items.Add("Sales", Me._sales)
					Me._items.Add("ItemGroup", Me._itemGroup)
					Me._items.Add("GroupSortOrder", Me._groupSortOrder)
					Me._items.Add("LocationSortOrder", Me._locationSortOrder)
					Me._items.Add("TravelPath", Me._travelPath)
					Me._items.Add("Description", Me._description)
					Me._items.Add("InventoryUnit", Me._inventoryUnit)
					Me._items.Add("Used", Me._used)
				End If

				Return Me._items
			End Get
		End Property

#End Region

	End Class
End Namespace
