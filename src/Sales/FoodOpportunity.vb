' Holds one product's sales and markout figures as an entity that notifies on change, plus a list
' type that builds and exposes many of them. An instance is filled from positional arguments, a
' DataRow or an IDictionary, and each reads the same seven names. Later changes go through the
' property setters, which raise OnPropertyChanged and drop the cached Items dictionary so its next
' read rebuilds from the fields. PropertyInformation names the same seven properties by
' reflection, and FoodOpportunityList hands that set to a data reader over its contents. The names
' used in the constructors, Items and PropertyInformation must therefore stay in step.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Namespace Sales
<Serializable()> _
Public Class FoodOpportunity
	Inherits EntityBase

	''' <summary>
	''' Lazily built name-to-value snapshot of the seven fields, served by Items; Nothing means it
	''' must be rebuilt, and every setter that actually changes a value resets it to Nothing.
	''' </summary>
	Private _items As Collections.Generic.Dictionary(Of String, Object)

#Region " Constructors "
	''' <summary>
	''' Leaves every field at its declared default: ProductName is Nothing, the numeric fields are
	''' zero, and Items is not yet built.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Assigns the fields directly, so no OnPropertyChanged is raised during construction.
	''' </summary>
	Public Sub New(ByVal productName As String, ByVal salesItemQuantity As Decimal, ByVal netItemSales As Decimal, _
					ByVal grossItemSales As Decimal, ByVal isSales As Integer, ByVal markoutUnits As Long, _
					ByVal markoutDays As Integer)
		_productName = productName
		_salesItemQuantity = salesItemQuantity
		_netItemSales = netItemSales
		_grossItemSales = grossItemSales
		_isSales = isSales
		_markoutUnits = markoutUnits
		_markoutDays = markoutDays
	End Sub

    ''' <summary>
    ''' Each column is read through DataHelper with a typed default; the default passed for
    ''' ProductName is Nothing here but String.Empty in the dictionary constructor, so code that
    ''' checks the name must handle both.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _productName = DataHelper.TryGetValueFromRow(row, "ProductName", CType(Nothing, String))
        _salesItemQuantity = DataHelper.TryGetValueFromRow(row, "SalesItemQuantity", Decimal.Zero)
        _netItemSales = DataHelper.TryGetValueFromRow(row, "NetItemSales", Decimal.Zero)
        _grossItemSales = DataHelper.TryGetValueFromRow(row, "GrossItemSales", Decimal.Zero)
        _isSales = DataHelper.TryGetValueFromRow(row, "IsSales", CType(0, Integer))
        _markoutUnits = DataHelper.TryGetValueFromRow(row, "MarkoutUnits", CType(0, Long))
        _markoutDays = DataHelper.TryGetValueFromRow(row, "MarkoutDays", CType(0, Integer))
    End Sub

	' The dictionary name include the ones in the object model.  If an object name
	' is changed in the object model, the name on the left of the Add below should
	' be changed to match.
	Public Sub New(ByVal dictionary As IDictionary)
		' Keys are the property names, the same ones Items adds; the literals 0 and 0L pick
		' Integer and Long defaults to match the field types.
		_productName = DataHelper.TryGetValueFromDictionary(dictionary, "ProductName", String.Empty)
		_salesItemQuantity = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemQuantity", Decimal.Zero)
		_netItemSales = DataHelper.TryGetValueFromDictionary(dictionary, "NetItemSales", Decimal.Zero)
		_grossItemSales = DataHelper.TryGetValueFromDictionary(dictionary, "GrossItemSales", Decimal.Zero)
		_isSales = DataHelper.TryGetValueFromDictionary(dictionary, "IsSales", 0)
		_markoutUnits = DataHelper.TryGetValueFromDictionary(dictionary, "MarkoutUnits", 0L)
		_markoutDays = DataHelper.TryGetValueFromDictionary(dictionary, "MarkoutDays", 0)
	End Sub
#End Region

#Region "Properties"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productName As String
    Public Overridable Property ProductName() As String
        Get
            Return _productName
        End Get
        Set(ByVal Value As String)
            ' Assigns only when the value really differs, treating Nothing as a value: Nothing to
            ' "" counts as a change, but "a" to "a" does not, so no event fires and the cached
            ' Items stays. The first clause binds as (A AndAlso B) OrElse ..., since AndAlso ranks
            ' above OrElse.
            If _productName Is Nothing AndAlso Not Value Is Nothing OrElse _
               (Not Value Is Nothing AndAlso Not _productName.Equals(Value)) OrElse _
               (Value Is Nothing AndAlso Not _productName Is Nothing) Then
                _productName = Value
                _items = Nothing
                OnPropertyChanged("ProductName")
            End If
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemQuantity As Decimal = Decimal.Zero
	Public Overridable Property SalesItemQuantity() As Decimal
		Get
			Return _salesItemQuantity
		End Get
        Set(ByVal Value As Decimal)
            ' Decimal is a value type, so CObj never yields Nothing and only the Equals test
            ' decides. For example, with 5 stored, setting 5 leaves Items cached and raises
            ' nothing, while setting 6 clears the cache and raises OnPropertyChanged.
            If CObj(_salesItemQuantity) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse _
               (Not CObj(Value) Is Nothing AndAlso Not _salesItemQuantity.Equals(Value)) OrElse _
               (CObj(Value) Is Nothing AndAlso Not CObj(_salesItemQuantity) Is Nothing) Then
                _salesItemQuantity = Value
                _items = Nothing
                OnPropertyChanged("SalesItemQuantity")
            End If
        End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _netItemSales As Decimal = Decimal.Zero
	Public Overridable Property NetItemSales() As Decimal
		Get
			Return _netItemSales
		End Get
        Set(ByVal Value As Decimal)
            ' Same change test as SalesItemQuantity: only a differing value clears _items and
            ' notifies.
            If CObj(_netItemSales) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse _
               (Not CObj(Value) Is Nothing AndAlso Not _netItemSales.Equals(Value)) OrElse _
               (CObj(Value) Is Nothing AndAlso Not CObj(_netItemSales) Is Nothing) Then
                _netItemSales = Value
                _items = Nothing
                OnPropertyChanged("NetItemSales")
            End If
        End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _grossItemSales As Decimal = Decimal.Zero
	Public Overridable Property GrossItemSales() As Decimal
		Get
			Return _grossItemSales
		End Get
        Set(ByVal Value As Decimal)
            If CObj(_grossItemSales) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse _
               (Not CObj(Value) Is Nothing AndAlso Not _grossItemSales.Equals(Value)) OrElse _
               (CObj(Value) Is Nothing AndAlso Not CObj(_grossItemSales) Is Nothing) Then
                _grossItemSales = Value
                _items = Nothing
                OnPropertyChanged("GrossItemSales")
            End If
        End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _isSales As Integer = 0
	Public Overridable Property IsSales() As Integer
		Get
			Return _isSales
		End Get
        Set(ByVal Value As Integer)
            If CObj(_isSales) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse _
               (Not CObj(Value) Is Nothing AndAlso Not _isSales.Equals(Value)) OrElse _
               (CObj(Value) Is Nothing AndAlso Not CObj(_isSales) Is Nothing) Then
                _isSales = Value
                _items = Nothing
                OnPropertyChanged("IsSales")
            End If
        End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _markoutUnits As Long = 0
	Public Overridable Property MarkoutUnits() As Long
		Get
			Return _markoutUnits
		End Get
        Set(ByVal Value As Long)
            ' As with the other numeric setters, only Equals decides whether the Long value
            ' changed.
            If CObj(_markoutUnits) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse _
               (Not CObj(Value) Is Nothing AndAlso Not _markoutUnits.Equals(Value)) OrElse _
               (CObj(Value) Is Nothing AndAlso Not CObj(_markoutUnits) Is Nothing) Then
                _markoutUnits = Value
                _items = Nothing
                OnPropertyChanged("MarkoutUnits")
            End If
        End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _markoutDays As Integer = 0
	Public Overridable Property MarkoutDays() As Int32
		Get
			Return _markoutDays
		End Get
        Set(ByVal Value As Integer)
            If CObj(_markoutDays) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse _
               (Not CObj(Value) Is Nothing AndAlso Not _markoutDays.Equals(Value)) OrElse _
               (CObj(Value) Is Nothing AndAlso Not CObj(_markoutDays) Is Nothing) Then
                _markoutDays = Value
                _items = Nothing
                OnPropertyChanged("MarkoutDays")
            End If
        End Set
	End Property

	''' <summary>
	''' Kept out of XML serialization, since it only mirrors the fields.
	''' </summary>
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Collections.Generic.Dictionary(Of String, Object)
		Get
			' Built once and reused until a setter clears _items. Values are copied in at build
			' time, so editing the returned dictionary does not change the fields.
			If _items Is Nothing Then
				_items = New Generic.Dictionary(Of String, Object)
				_items.Add("ProductName", _productName)
				_items.Add("SalesItemQuantity", _salesItemQuantity)
				_items.Add("NetItemSales", _netItemSales)
				_items.Add("GrossItemSales", _grossItemSales)
				_items.Add("IsSales", _isSales)
				_items.Add("MarkoutUnits", _markoutUnits)
				_items.Add("MarkoutDays", _markoutDays)
			End If
			Return _items
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As FoodOpportunity
	Public Shared ReadOnly Property Empty() As FoodOpportunity
		Get
			' Created on first access and then cached in a shared field, so every caller gets the
			' same instance, and setting its properties changes what later callers of Empty see.
			' Going through the setters raises OnPropertyChanged for ProductName, because Nothing
			' to String.Empty counts as a change, while the numeric setters see no difference from
			' their zero defaults.
			If _empty Is Nothing Then
				Dim emptyInstance As New FoodOpportunity
				With emptyInstance
					.ProductName = String.Empty
					.SalesItemQuantity = Decimal.Zero
					.NetItemSales = Decimal.Zero
					.GrossItemSales = Decimal.Zero
					.IsSales = 0
					.MarkoutUnits = 0
					.MarkoutDays = 0
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

    ''' <summary>
    ''' Returns a new collection on each call, listing the seven properties in the same order as
    ''' Items. Shadows hides a same-named base member rather than overriding it, so a call through
    ''' the base type does not reach this one. Type.GetProperty returns Nothing for an unknown name,
    ''' so a renamed property must be updated here too.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim ret As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(FoodOpportunity)
        ret.Add(t.GetProperty("ProductName"))
        ret.Add(t.GetProperty("SalesItemQuantity"))
        ret.Add(t.GetProperty("NetItemSales"))
        ret.Add(t.GetProperty("GrossItemSales"))
        ret.Add(t.GetProperty("IsSales"))
        ret.Add(t.GetProperty("MarkoutUnits"))
        ret.Add(t.GetProperty("MarkoutDays"))

        Return ret
    End Function

    Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Gives the reader the same property set as PropertyInformation; assigning to the function
        ' name sets its return value.
        ReaderPropertyInformation = PropertyInformation()
    End Function

End Class

<Serializable()> _
Public Class FoodOpportunityList
    Inherits Collections.Generic.List(Of FoodOpportunity)

#Region "Constuctors"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies the sequence's items into the new list in order.
    ''' </summary>
    Public Sub New(ByVal collection As Collections.Generic.IEnumerable(Of FoodOpportunity))

        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Makes one entity per row, in the table's row order; an empty table gives an empty list.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Add(New FoodOpportunity(row))
        Next
    End Sub
#End Region

    Public Function ToBaseList() As Collections.Generic.List(Of EntityBase)
        ' ToArray snapshots the current items, so the new base-typed list holds the same entity
        ' objects, and later adds or removes in either list do not affect the other.
        Return New Collections.Generic.List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FoodOpportunity)
        ' Passes this list together with the seven-property set from ReaderPropertyInformation.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FoodOpportunity)(Me, FoodOpportunity.ReaderPropertyInformation)
    End Function
End Class
End Namespace
