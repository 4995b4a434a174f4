#Region " Namespaces "

Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

#End Region

#Region " Statement Details: [EntityItemUPTAdjustment] "
''' The entity item UPT adjustment
<Serializable()> _
Public Class EntityItemUPTAdjustment
    Inherits EntityBase

#Region " Constructors "
	''' Initializes a new instance of the class.
	Public Sub New()
	End Sub


	''' <summary>
	''' Fields are assigned directly, so no PropertyChanged event is raised while constructing.
	''' </summary>
	public Sub New _
	( _
		entityId as Long, _
		itemId As Long, _
		adjustmentQuantity As Double _
	)
		Me._entityId = entityId
		Me._itemId = itemId
		Me._adjustmentQuantity = adjustmentQuantity
	End Sub
#End Region

#Region " Constructors (Data Reader constructors) "
	''' Data-bound object contructor.
	''' The data reader.
	Public Sub New(ByVal reader As IDataReader)
		' With closeAfterRead True the reader is closed after this one row, so no further rows can
		' be read from it.
		Me.New(reader, True)
	End Sub

	''' Data-bound object contructor.
	''' The data reader.
	''' if set to true [close after read].
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads only the current row, so the caller must already have called Read. EntityId and
		' ItemId fall back to 0 here, while EntityItemOnHandUPT.ItemID falls back to
		' Long.MinValue.
		Me._entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", 0L)
		Me._itemId = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemId", 0L)
		' Double.MinValue marks a missing quantity; see the note on UPTFactor in
		' EntityItemOnHandUPT before doing arithmetic with it.
		Me._adjustmentQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "AdjustmentQuantity", Double.MinValue)
		If (closeAfterRead) Then
			reader.Close()
		End If
	End Sub
#End Region

#Region " Constructors (Dictionary constructors) "
	''' Data-bound object contructor.
	''' The information retrieved from the dictionary.
	Public Sub New(ByVal dictionary As IDictionary)
		Me._entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", 0L)
		Me._itemId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemId", 0L)
		Me._adjustmentQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AdjustmentQuantity", Double.MinValue)
	End Sub
#End Region

#Region " Properties "
	''' Sets/gets EntityId property.  EntityId
	''' This field should be set to 0 if the value is NULL in the database.
	Public Overridable Property EntityId() As Long
		Get
			Return Me._entityId
		End Get
		Set(ByVal Value As Long)
			' CObj boxes a Long, which is never Nothing, so only the Equals test can pass and the
			' event fires only on a real change. Every setter also drops the cached Items
			' dictionary so the next read rebuilds it.
			If CObj(Me._entityId) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._entityId.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._entityId) IsNot Nothing) Then
				Me._entityId = Value
				Me._items = Nothing
				Me.OnPropertyChanged("EntityId")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityId As Long

	''' Sets/gets ItemId property.  ItemId
	''' This field should be set to 0 if the value is NULL in the database.
	Public Overridable Property ItemId() As Long
		Get
			Return Me._itemId
		End Get
		Set(ByVal Value As Long)
			If CObj(Me._itemId) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._itemId.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._itemId) IsNot Nothing) Then
				Me._itemId = Value
				Me._items = Nothing
				Me.OnPropertyChanged("ItemId")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemId As Long

	''' Sets/gets AdjustmentQuantity property.  AdjustmentQuantity
	''' This field should be set to Double.MinValue if the value is NULL in the database.
	Public Overridable Property AdjustmentQuantity() As Double
		Get
			Return Me._adjustmentQuantity
		End Get
		Set(ByVal Value As Double)
			' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so those
			' assignments raise no event and keep the stored value.
			If CObj(Me._adjustmentQuantity) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._adjustmentQuantity.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._adjustmentQuantity) IsNot Nothing) Then
				Me._adjustmentQuantity = Value
				Me._items = Nothing
				Me.OnPropertyChanged("AdjustmentQuantity")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _adjustmentQuantity As Double

#End Region

#Region " Dictionary"
	''' Returns the Dictionary contained in this instance.
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built on first read from the current fields and then reused until a setter clears
			' it. Values are boxed at build time, and Dictionary.Add throws on a duplicate, so
			' each key may appear once.
			If Me._items Is Nothing Then
				Me._items = New Dictionary(Of String, Object)()
				Me._items.Add("EntityId", Me._entityId)
				Me._items.Add("ItemId", Me._itemId)
				Me._items.Add("AdjustmentQuantity", Me._adjustmentQuantity)
			End If
			Return Me._items
		End Get
	End Property
	Private _items As Dictionary(Of String, Object)
#End Region

#Region " Empty "
	''' [Statement Details] static empty entity.
	Public Shared ReadOnly Property [Empty]() As EntityItemUPTAdjustment
		Get
			' The same instance is returned to every caller and its setters are public, so
			' changing a property on it changes it for all later users.
			If Not _empty Is Nothing Then
				Return _empty
			End If
			Dim emptyInstance As New EntityItemUPTAdjustment()
			With emptyInstance
				' These are the same fallback values the reader and dictionary constructors pass.
				.EntityId = 0L
				.ItemId = 0L
				.AdjustmentQuantity = Double.MinValue
			End With
			_empty = emptyInstance
			Return _empty
		End Get
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As EntityItemUPTAdjustment
#End Region

#Region " PropertyInformation "
	''' Returns information about the properties of this class.
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' Each call builds a new collection. Properties are looked up by name and Type.GetProperty
		' returns Nothing for a name with no match, so a renamed property must be renamed in these
		' strings too.
		Dim _pic As New RENVATEC.Utilities.PropertyInfoCollection()
		With GetType(EntityItemUPTAdjustment)
			_pic.Add(.GetProperty("EntityId"))
			_pic.Add(.GetProperty("ItemId"))
			_pic.Add(.GetProperty("AdjustmentQuantity"))
		End With
		Return _pic
	End Function

	''' Returns information about the properties for the Data Reader information.
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' Any change to PropertyInformation also changes what CreateReader is given.
		Return EntityItemUPTAdjustment.PropertyInformation()
	End Function

#End Region

End Class


''' EntityItemUPTAdjustment List
<Serializable()> _
Public Class EntityItemUPTAdjustmentList
	Inherits List(Of EntityItemUPTAdjustment)

	''' Initializes a new instance of the class.
	Public Sub New()
	End Sub

	''' Initializes a new instance of the class.
	''' The collection.
	Public Sub New(ByVal collection As IEnumerable(Of EntityItemUPTAdjustment))
		MyBase.New(collection)
	End Sub

	''' Initializes a new instance of the class.
	''' The reader.
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' Initializes a new instance of the <see cref='EntityItemUPTAdjustmentList' /> class.
	''' The reader.
	''' if set to true [close after read].
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Each row is loaded with closeAfterRead False so the loop can keep calling Read on the
		' same reader.
		Try
			While (reader.Read())
				Me.Add(New EntityItemUPTAdjustment(reader, False))
			End While
		Finally
			' When closeAfterRead is False the caller keeps the reader and must close it.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	''' Creates a list to ToBaseList[T].
	Public Function ToBaseList() As List(Of EntityBase)
		' The new list holds the element references present at the time of the call; later adds or
		' removes on this list do not reach it.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityItemUPTAdjustment)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityItemUPTAdjustment)(Me, EntityItemUPTAdjustment.ReaderPropertyInformation())
	End Function
End Class

#End Region

#Region " Statement Details: [EntityItemOnHandUPT] "
''' The entity item on hand UPT
<Serializable()> _
Public Class EntityItemOnHandUPT
    Inherits EntityBase

#Region " Constructors "
	''' Initializes a new instance of the class.
	Public Sub New()
	End Sub


	''' <summary>
	''' Fields are assigned directly, so no change events are raised. UPTQty and OnHandQty are
	''' stored as given; nothing in this class works them out from the other quantities or updates
	''' them when those change.
	''' </summary>
	public Sub New _
	( _
		itemID As Long, _
		itemCode As string, _
		description As string, _
		openingCountDate As DateTime, _
		openingCountQty As Double, _
		adjustQty As Double, _
		totalSales As Decimal, _
		uPTFactor As Double, _
		uPTQty As Double, _
		onHandQty As Double, _
		unit As string, _
		boxQty As Double, _
		boxUnit As string _
	)
		Me._itemID = itemID
		Me._itemCode = itemCode
		Me._description = description
		Me._openingCountDate = openingCountDate
		Me._openingCountQty = openingCountQty
		Me._adjustQty = adjustQty
		Me._totalSales = totalSales
		Me._uPTFactor = uPTFactor
		Me._uPTQty = uPTQty
		Me._onHandQty = onHandQty
		Me._unit = unit
		Me._boxQty = boxQty
		Me._boxUnit = boxUnit
	End Sub
#End Region

#Region " Constructors (Data Reader constructors) "
	''' Data-bound object contructor.
	''' The data reader.
	Public Sub New(ByVal reader As IDataReader)
		' With closeAfterRead True the reader is closed after this one row, so no further rows can
		' be read from it.
		Me.New(reader, True)
	End Sub

	''' Data-bound object contructor.
	''' The data reader.
	''' if set to true [close after read].
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads only the current row, so the caller must already have called Read. ItemID falls
		' back to Long.MinValue here, while EntityItemUPTAdjustment uses 0 for its ItemId.
		Me._itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
		' The reader fallback for strings is Nothing, but the dictionary constructor and Empty use
		' String.Empty, so a missing ItemCode, Description, Unit or BoxUnit depends on the source.
		' Check for both before comparing.
		Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", CStr(Nothing))
		Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", CStr(Nothing))
		Me._openingCountDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "OpeningCountDate", MxConstants.DATETIME_NULL)
		Me._openingCountQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "OpeningCountQty", Double.MinValue)
		Me._adjustQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "AdjustQty", Double.MinValue)
		' TotalSales is Decimal while the other quantities are Double. Converting the
		' Double.MinValue marker to Decimal throws OverflowException, because it lies far outside
		' the Decimal range of about plus or minus 7.9E+28.
		Me._totalSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalSales", Decimal.MinValue)
		' The quantity markers survive arithmetic. Double.MinValue + 100 is still Double.MinValue,
		' and Double.MinValue * 1.5 is negative infinity, so test for the marker before adding or
		' scaling a value.
		Me._uPTFactor = DataHelper.TryGetValueFromReader(Of Double)(reader, "UPTFactor", Double.MinValue)
		Me._uPTQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "UPTQty", Double.MinValue)
		Me._onHandQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "OnHandQty", Double.MinValue)
		Me._unit = DataHelper.TryGetValueFromReader(Of String)(reader, "Unit", CStr(Nothing))
		Me._boxQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "BoxQty", Double.MinValue)
		Me._boxUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "BoxUnit", CStr(Nothing))
		If (closeAfterRead) Then
			reader.Close()
		End If
	End Sub
#End Region

#Region " Constructors (Dictionary constructors) "
	''' Data-bound object contructor.
	''' The information retrieved from the dictionary.
	Public Sub New(ByVal dictionary As IDictionary)
		Me._itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
		' Dictionary string fallbacks are String.Empty, unlike the Nothing used by the reader
		' constructor.
		Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
		Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		Me._openingCountDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "OpeningCountDate", MxConstants.DATETIME_NULL)
		Me._openingCountQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OpeningCountQty", Double.MinValue)
		Me._adjustQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AdjustQty", Double.MinValue)
		Me._totalSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalSales", Decimal.MinValue)
		Me._uPTFactor = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UPTFactor", Double.MinValue)
		Me._uPTQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UPTQty", Double.MinValue)
		Me._onHandQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OnHandQty", Double.MinValue)
		Me._unit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Unit", String.Empty)
		Me._boxQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BoxQty", Double.MinValue)
		Me._boxUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BoxUnit", String.Empty)
	End Sub
#End Region

#Region " Properties "
	''' Sets/gets ItemID property.  ItemID
	''' This field should be set to Long.MinValue if the value is NULL in the database.
	Public Overridable Property ItemID() As Long
		Get
			Return Me._itemID
		End Get
		Set(ByVal Value As Long)
			' A boxed Long is never Nothing, so the change test reduces to Equals. Every setter
			' below follows this pattern and clears the Items cache before raising its event.
			If CObj(Me._itemID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._itemID.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._itemID) IsNot Nothing) Then
				Me._itemID = Value
				Me._items = Nothing
				Me.OnPropertyChanged("ItemID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemID As Long

	''' Sets/gets ItemCode property.  ItemCode
	''' This field should be set to String.Empty if the value is NULL in the database.
	Public Overridable Property ItemCode() As String
		Get
			Return Me._itemCode
		End Get
		Set(ByVal Value As String)
			' AndAlso binds tighter than OrElse and the clauses run left to right. When the stored
			' string is Nothing, the first clause decides before Equals is called on it, so that
			' clause must stay first. String.Equals is ordinal and case-sensitive, so a change of
			' case alone raises the event.
			If Me._itemCode Is Nothing AndAlso Value IsNot Nothing OrElse _
			 (Value IsNot Nothing AndAlso Not Me._itemCode.Equals(Value)) OrElse _
			 (Value Is Nothing AndAlso Me._itemCode IsNot Nothing) Then
				Me._itemCode = Value
				Me._items = Nothing
				Me.OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemCode As String

	''' Sets/gets Description property.  Description
	''' This field should be set to String.Empty if the value is NULL in the database.
	Public Overridable Property Description() As String
		Get
			Return Me._description
		End Get
		Set(ByVal Value As String)
			If Me._description Is Nothing AndAlso Value IsNot Nothing OrElse _
			 (Value IsNot Nothing AndAlso Not Me._description.Equals(Value)) OrElse _
			 (Value Is Nothing AndAlso Me._description IsNot Nothing) Then
				Me._description = Value
				Me._items = Nothing
				Me.OnPropertyChanged("Description")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _description As String

	''' Sets/gets OpeningCountDate property.  OpeningCountDate
	''' This field should be set to MxConstants.DATETIME_NULL if the value is NULL in the database.
	Public Overridable Property OpeningCountDate() As DateTime
		Get
			Return Me._openingCountDate
		End Get
		Set(ByVal Value As DateTime)
			' DateTime.Equals compares ticks and ignores Kind, so assigning the same instant with
			' a different Kind raises no event and keeps the old Kind.
			If CObj(Me._openingCountDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._openingCountDate.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._openingCountDate) IsNot Nothing) Then
				Me._openingCountDate = Value
				Me._items = Nothing
				Me.OnPropertyChanged("OpeningCountDate")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _openingCountDate As DateTime

	''' Sets/gets OpeningCountQty property.  OpeningCountQty
	''' This field should be set to Double.MinValue if the value is NULL in the database.
	Public Overridable Property OpeningCountQty() As Double
		Get
			Return Me._openingCountQty
		End Get
		Set(ByVal Value As Double)
			' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so those
			' assignments count as no change.
			If CObj(Me._openingCountQty) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._openingCountQty.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._openingCountQty) IsNot Nothing) Then
				Me._openingCountQty = Value
				Me._items = Nothing
				Me.OnPropertyChanged("OpeningCountQty")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _openingCountQty As Double

	''' Sets/gets AdjustQty property.  AdjustQty
	''' This field should be set to Double.MinValue if the value is NULL in the database.
	Public Overridable Property AdjustQty() As Double
		Get
			Return Me._adjustQty
		End Get
		Set(ByVal Value As Double)
			If CObj(Me._adjustQty) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._adjustQty.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._adjustQty) IsNot Nothing) Then
				Me._adjustQty = Value
				Me._items = Nothing
				Me.OnPropertyChanged("AdjustQty")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _adjustQty As Double

	''' Sets/gets TotalSales property.  TotalSales
	''' This field should be set to Decimal.MinValue if the value is NULL in the database.
	Public Overridable Property TotalSales() As Decimal
		Get
			Return Me._totalSales
		End Get
		Set(ByVal Value As Decimal)
			' Decimal.Equals ignores scale. Assigning 1.00 when 1.0 is stored counts as no change,
			' and 1.0 is kept.
			If CObj(Me._totalSales) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._totalSales.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._totalSales) IsNot Nothing) Then
				Me._totalSales = Value
				Me._items = Nothing
				Me.OnPropertyChanged("TotalSales")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _totalSales As Decimal

	''' Sets/gets UPTFactor property.  UPTFactor
	''' This field should be set to Double.MinValue if the value is NULL in the database.
	Public Overridable Property UPTFactor() As Double
		Get
			Return Me._uPTFactor
		End Get
		Set(ByVal Value As Double)
			If CObj(Me._uPTFactor) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._uPTFactor.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._uPTFactor) IsNot Nothing) Then
				Me._uPTFactor = Value
				Me._items = Nothing
				Me.OnPropertyChanged("UPTFactor")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _uPTFactor As Double

	''' Sets/gets UPTQty property.  UPTQty
	''' This field should be set to Double.MinValue if the value is NULL in the database.
	Public Overridable Property UPTQty() As Double
		Get
			Return Me._uPTQty
		End Get
		Set(ByVal Value As Double)
			If CObj(Me._uPTQty) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._uPTQty.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._uPTQty) IsNot Nothing) Then
				Me._uPTQty = Value
				Me._items = Nothing
				Me.OnPropertyChanged("UPTQty")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _uPTQty As Double

	''' Sets/gets OnHandQty property.  OnHandQty
	''' This field should be set to Double.MinValue if the value is NULL in the database.
	Public Overridable Property OnHandQty() As Double
		Get
			Return Me._onHandQty
		End Get
		Set(ByVal Value As Double)
			If CObj(Me._onHandQty) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._onHandQty.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._onHandQty) IsNot Nothing) Then
				Me._onHandQty = Value
				Me._items = Nothing
				Me.OnPropertyChanged("OnHandQty")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _onHandQty As Double

	''' Sets/gets Unit property.  Unit
	''' This field should be set to String.Empty if the value is NULL in the database.
	Public Overridable Property Unit() As String
		Get
			Return Me._unit
		End Get
		Set(ByVal Value As String)
			If Me._unit Is Nothing AndAlso Value IsNot Nothing OrElse _
			 (Value IsNot Nothing AndAlso Not Me._unit.Equals(Value)) OrElse _
			 (Value Is Nothing AndAlso Me._unit IsNot Nothing) Then
				Me._unit = Value
				Me._items = Nothing
				Me.OnPropertyChanged("Unit")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _unit As String

	''' Sets/gets BoxQty property.  BoxQty
	''' This field should be set to Double.MinValue if the value is NULL in the database.
	Public Overridable Property BoxQty() As Double
		Get
			Return Me._boxQty
		End Get
		Set(ByVal Value As Double)
			If CObj(Me._boxQty) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
			 (CObj(Value) IsNot Nothing AndAlso Not Me._boxQty.Equals(Value)) OrElse _
			 (CObj(Value) Is Nothing AndAlso CObj(Me._boxQty) IsNot Nothing) Then
				Me._boxQty = Value
				Me._items = Nothing
				Me.OnPropertyChanged("BoxQty")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _boxQty As Double

	''' Sets/gets BoxUnit property.  BoxUnit
	''' This field should be set to String.Empty if the value is NULL in the database.
	Public Overridable Property BoxUnit() As String
		Get
			Return Me._boxUnit
		End Get
		Set(ByVal Value As String)
			If Me._boxUnit Is Nothing AndAlso Value IsNot Nothing OrElse _
			 (Value IsNot Nothing AndAlso Not Me._boxUnit.Equals(Value)) OrElse _
			 (Value Is Nothing AndAlso Me._boxUnit IsNot Nothing) Then
				Me._boxUnit = Value
				Me._items = Nothing
				Me.OnPropertyChanged("BoxUnit")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _boxUnit As String

#End Region

#Region " Dictionary"
	''' Returns the Dictionary contained in this instance.
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built on first read from the current fields and reused until a setter clears it.
			' Values are boxed at build time, and Dictionary.Add throws on a duplicate key.
			If Me._items Is Nothing Then
				Me._items = New Dictionary(Of String, Object)()
				Me._items.Add("ItemID", Me._itemID)
				Me._items.Add("ItemCode", Me._itemCode)
				Me._items.Add("Description", Me._description)
				Me._items.Add("OpeningCountDate", Me._openingCountDate)
				Me._items.Add("OpeningCountQty", Me._openingCountQty)
				Me._items.Add("AdjustQty", Me._adjustQty)
				Me._items.Add("TotalSales", Me._totalSales)
				Me._items.Add("UPTFactor", Me._uPTFactor)
				Me._items.Add("UPTQty", Me._uPTQty)
				Me._items.Add("OnHandQty", Me._onHandQty)
				Me._items.Add("Unit", Me._unit)
				Me._items.Add("BoxQty", Me._boxQty)
				Me._items.Add("BoxUnit", Me._boxUnit)
			End If
			Return Me._items
		End Get
	End Property
	Private _items As Dictionary(Of String, Object)
#End Region

#Region " Empty "
	''' [Statement Details] static empty entity.
	Public Shared ReadOnly Property [Empty]() As EntityItemOnHandUPT
		Get
			' The same instance is returned to every caller and its setters are public, so
			' changing a property on it changes it for all later users.
			If Not _empty Is Nothing Then
				Return _empty
			End If
			Dim emptyInstance As New EntityItemOnHandUPT()
			With emptyInstance
				' These are the same fallback values the dictionary constructor passes. The reader
				' constructor differs only for strings, where it uses Nothing.
				.ItemID = Long.MinValue
				.ItemCode = String.Empty
				.Description = String.Empty
				.OpeningCountDate = MxConstants.DATETIME_NULL
				.OpeningCountQty = Double.MinValue
				.AdjustQty = Double.MinValue
				.TotalSales = Decimal.MinValue
				.UPTFactor = Double.MinValue
				.UPTQty = Double.MinValue
				.OnHandQty = Double.MinValue
				.Unit = String.Empty
				.BoxQty = Double.MinValue
				.BoxUnit = String.Empty
			End With
			_empty = emptyInstance
			Return _empty
		End Get
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As EntityItemOnHandUPT
#End Region

#Region " PropertyInformation "
	''' Returns information about the properties of this class.
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' Each call builds a new collection. Properties are looked up by name and Type.GetProperty
		' returns Nothing for a name with no match, so a renamed property must be renamed in these
		' strings too.
		Dim _pic As New RENVATEC.Utilities.PropertyInfoCollection()
		With GetType(EntityItemOnHandUPT)
			_pic.Add(.GetProperty("ItemID"))
			_pic.Add(.GetProperty("ItemCode"))
			_pic.Add(.GetProperty("Description"))
			_pic.Add(.GetProperty("OpeningCountDate"))
			_pic.Add(.GetProperty("OpeningCountQty"))
			_pic.Add(.GetProperty("AdjustQty"))
			_pic.Add(.GetProperty("TotalSales"))
			_pic.Add(.GetProperty("UPTFactor"))
			_pic.Add(.GetProperty("UPTQty"))
			_pic.Add(.GetProperty("OnHandQty"))
			_pic.Add(.GetProperty("Unit"))
			_pic.Add(.GetProperty("BoxQty"))
			_pic.Add(.GetProperty("BoxUnit"))
		End With
		Return _pic
	End Function

	''' Returns information about the properties for the Data Reader information.
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Return EntityItemOnHandUPT.PropertyInformation()
	End Function

#End Region

End Class


''' EntityItemOnHandUPT List
<Serializable()> _
Public Class EntityItemOnHandUPTList
	Inherits List(Of EntityItemOnHandUPT)

	''' Initializes a new instance of the class.
	Public Sub New()
	End Sub

	''' Initializes a new instance of the class.
	''' The collection.
	Public Sub New(ByVal collection As IEnumerable(Of EntityItemOnHandUPT))
		MyBase.New(collection)
	End Sub

	''' Initializes a new instance of the class.
	''' The reader.
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' Initializes a new instance of the <see cref='EntityItemOnHandUPTList' /> class.
	''' The reader.
	''' if set to true [close after read].
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Each row is loaded with closeAfterRead False so the loop can keep calling Read on the
		' same reader.
		Try
			While (reader.Read())
				Me.Add(New EntityItemOnHandUPT(reader, False))
			End While
		Finally
			' When closeAfterRead is False the caller keeps the reader and must close it.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	''' Creates a list to ToBaseList[T].
	Public Function ToBaseList() As List(Of EntityBase)
		' The new list holds the element references present at the time of the call; later adds or
		' removes on this list do not reach it.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityItemOnHandUPT)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of EntityItemOnHandUPT)(Me, EntityItemOnHandUPT.ReaderPropertyInformation())
	End Function
End Class

#End Region
