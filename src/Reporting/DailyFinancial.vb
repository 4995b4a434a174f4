' Holds one row of daily financial totals (quantity, amount, description, and sales, tax,
' discount, void, tip, surcharge and Ord figures). It can be built from explicit values, from the
' current row of an IDataReader, or from an IDictionary keyed by property name. Each property
' setter stores a value only when it differs from the current one, then clears the cached Items
' dictionary and raises a change notification. Items is rebuilt lazily from the fields, so it
' stays in step with the last values assigned through the setters. The same eleven property names
' link the reader columns, dictionary keys, Items keys and the reflected PropertyInformation list,
' so renaming one means changing it in all of them.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Namespace Reporting
	<Serializable()> _
	Public Class DailyFinancial
		Inherits EntityBase

		#Region "Fields"
		''' <summary>
		''' Cache behind the Items property; Nothing means it must be rebuilt on the next read, and
		''' each setter resets it to Nothing after a real change.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _quantity as Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _amount as Double = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _description as String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _netSales as Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _taxes as Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _discounts as Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _grossSales as Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _voids as Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _tips as Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _surcharge as Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private _ord as Decimal
		#End Region

		#Region "Methods: properties"
		Public Overridable Property Quantity() as Decimal
			Get
				Return _quantity
			End Get
			Set(ByVal value as Decimal)
				' The three clauses together match only when the new value differs from the old,
				' and for a Decimal, Nothing means 0: going from 0 to 5 matches the first clause,
				' 5 to 0 the third, and 5 to 7 the second. Going from 5 to 5 matches none, leaving
				' the field, the cache and listeners untouched.
				if _quantity = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _quantity.Equals(value) OrElse _
					value = nothing AndAlso _quantity <> nothing then
					_quantity = value
					' Clearing the cache makes Items rebuild on its next read so it shows the new
					' value; without this, Items would keep returning the old one.
					_items = nothing
					OnPropertyChanged("Quantity")
				End If
			End Set
		End Property

		Public Overridable Property Amount() as Double
			Get
				Return _amount
			End Get
			Set(ByVal value as Double)
				' Same change test on a Double: 0 to 2.5 passes the first clause, 2.5 to 0 the
				' third, and 2.5 to 2.5 passes none.
				if _amount = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _amount.Equals(value) OrElse _
					value = nothing AndAlso _amount <> nothing then
					_amount = value
					_items = nothing
					OnPropertyChanged("Amount")
				End If
			End Set
		End Property

		Public Overridable Property Description() as String
			Get
				Return _description
			End Get
			Set(ByVal value as String)
				' Clause order matters because Equals is only reached when value is not Nothing
				' and the first clause has already handled a Nothing field. Nothing to Nothing
				' matches no clause. Equals is case-sensitive, so "abc" to "ABC" counts as a
				' change.
				if _description Is Nothing AndAlso value IsNot Nothing OrElse _
					value IsNot Nothing AndAlso Not _description.Equals(value) OrElse _
					value Is Nothing AndAlso _description IsNot Nothing then
					_description = value
					_items = nothing
					OnPropertyChanged("Description")
				End If
			End Set
		End Property

		Public Overridable Property NetSales() as Decimal
			Get
				Return _netSales
			End Get
			Set(ByVal value as Decimal)
				if _netSales = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _netSales.Equals(value) OrElse _
					value = nothing AndAlso _netSales <> nothing then
					_netSales = value
					_items = nothing
					OnPropertyChanged("NetSales")
				End If
			End Set
		End Property

		Public Overridable Property Taxes() as Decimal
			Get
				Return _taxes
			End Get
			Set(ByVal value as Decimal)
				if _taxes = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _taxes.Equals(value) OrElse _
					value = nothing AndAlso _taxes <> nothing then
					_taxes = value
					_items = nothing
					OnPropertyChanged("Taxes")
				End If
			End Set
		End Property

		Public Overridable Property Discounts() as Decimal
			Get
				Return _discounts
			End Get
			Set(ByVal value as Decimal)
				if _discounts = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _discounts.Equals(value) OrElse _
					value = nothing AndAlso _discounts <> nothing then
					_discounts = value
					_items = nothing
					OnPropertyChanged("Discounts")
				End If
			End Set
		End Property

		Public Overridable Property GrossSales() as Decimal
			Get
				Return _grossSales
			End Get
			Set(ByVal value as Decimal)
				if _grossSales = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _grossSales.Equals(value) OrElse _
					value = nothing AndAlso _grossSales <> nothing then
					_grossSales = value
					_items = nothing
					OnPropertyChanged("GrossSales")
				End If
			End Set
		End Property

		Public Overridable Property Voids() as Decimal
			Get
				Return _voids
			End Get
			Set(ByVal value as Decimal)
				if _voids = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _voids.Equals(value) OrElse _
					value = nothing AndAlso _voids <> nothing then
					_voids = value
					_items = nothing
					OnPropertyChanged("Voids")
				End If
			End Set
		End Property

		Public Overridable Property Tips() as Decimal
			Get
				Return _tips
			End Get
			Set(ByVal value as Decimal)
				if _tips = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _tips.Equals(value) OrElse _
					value = nothing AndAlso _tips <> nothing then
					_tips = value
					_items = nothing
					OnPropertyChanged("Tips")
				End If
			End Set
		End Property

		Public Overridable Property Surcharge() as Decimal
			Get
				Return _surcharge
			End Get
			Set(ByVal value as Decimal)
				if _surcharge = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _surcharge.Equals(value) OrElse _
					value = nothing AndAlso _surcharge <> nothing then
					_surcharge = value
					_items = nothing
					OnPropertyChanged("Surcharge")
				End If
			End Set
		End Property

		Public Overridable Property Ord() as Decimal
			Get
				Return _ord
			End Get
			Set(ByVal value as Decimal)
				if _ord = nothing AndAlso value <> nothing OrElse _
					value <> nothing AndAlso Not _ord.Equals(value) OrElse _
					value = nothing AndAlso _ord <> nothing then
					_ord = value
					_items = nothing
					OnPropertyChanged("Ord")
				End If
			End Set
		End Property

		#End Region

		#Region "Methods: Constructors"
		''' <summary>
		''' Leaves every field at its type default (0 for numbers, Nothing for Description) and
		''' raises no notifications.
		''' </summary>
		Public Sub New()
		End Sub


		''' <summary>
		''' Assigns the fields directly and bypasses the setters, so no equality check is made and
		''' no change is raised; Items is built from these values on its first read.
		''' </summary>
		Public Sub New(
			ByVal quantity as Decimal,
			ByVal amount as Double,
			ByVal description as String,
			ByVal netSales as Decimal,
			ByVal taxes as Decimal,
			ByVal discounts as Decimal,
			ByVal grossSales as Decimal,
			ByVal voids as Decimal,
			ByVal tips as Decimal,
			ByVal surcharge as Decimal,
			ByVal ord as Decimal
			)
			_quantity = quantity
			_amount = amount
			_description = description
			_netSales = netSales
			_taxes = taxes
			_discounts = discounts
			_grossSales = grossSales
			_voids = voids
			_tips = tips
			_surcharge = surcharge
			_ord = ord
		End Sub


		''' <summary>
		''' Reads only the reader's current row and then closes the reader. It does not call Read
		''' itself, so the caller must advance the reader to a row first.
		''' </summary>
		Public Sub New( reader as IDataReader )
			Me.New( reader, True )
		End Sub

		Public Sub New(
				ByVal reader as IDataReader,
				ByVal closeAfterRead as Boolean )
				' Each column is read by name through DataHelper, with the last argument as the
				' fallback handed to the helper (0 for numbers, Nothing for Description). These
				' assignments skip the setters, so no notifications are raised.
				_quantity = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Quantity", 0D)
				_amount = DataHelper.TryGetValueFromReader(Of Double)(reader, "Amount", 0D)
				_description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
				_netSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSales", 0D)
				_taxes = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Taxes", 0D)
				_discounts = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Discounts", 0D)
				_grossSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "GrossSales", 0D)
				_voids = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Voids", 0D)
				_tips = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Tips", 0D)
				_surcharge = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Surcharge", 0D)
				_ord = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Ord", 0D)
			' Pass False when reading several rows, as DailyFinancialList does; otherwise the
			' reader is closed after the first entity.
			If closeAfterRead Then
				reader.Close()
			End If
		End Sub

		''' <summary>
		''' Keys are the property names; the fallback passed for Description is String.Empty here
		''' but Nothing in the reader overload, so the two paths can give different Description
		''' values.
		''' </summary>
		Public Sub New( dictionary as IDictionary )
				_quantity = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Quantity", 0D)
				_amount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Amount", 0D)
				_description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
				_netSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", 0D)
				_taxes = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Taxes", 0D)
				_discounts = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discounts", 0D)
				_grossSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossSales", 0D)
				_voids = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Voids", 0D)
				_tips = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tips", 0D)
				_surcharge = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Surcharge", 0D)
				_ord = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Ord", 0D)
		End Sub

		#End Region

		#Region "XmlIgnore Methods"
		''' <exclude />
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() as Dictionary(Of String, Object)
			Get
				' Built once on the first read and reused until a setter clears it. Its values are
				' boxed copies of the fields at build time, keyed by property name.
				if _items is Nothing Then
					_items = New Dictionary(Of String, Object)
					_items.Add("Quantity", _quantity)
					_items.Add("Amount", _amount)
					_items.Add("Description", _description)
					_items.Add("NetSales", _netSales)
					_items.Add("Taxes", _taxes)
					_items.Add("Discounts", _discounts)
					_items.Add("GrossSales", _grossSales)
					_items.Add("Voids", _voids)
					_items.Add("Tips", _tips)
					_items.Add("Surcharge", _surcharge)
					_items.Add("Ord", _ord)
				End If
				Return _items
			End Get
		End Property

		#End Region

		#Region "Methods: Shared Properties"
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		private Shared _empty as DailyFinancial
		''' <summary>
		''' Created on first access and then shared: every caller gets the same instance, so
		''' assigning to its properties changes what all later callers of Empty see.
		''' </summary>
		Public Shared ReadOnly Property Empty() as DailyFinancial
			Get
				if _empty Is Nothing Then
					Dim emptyInstance As new DailyFinancial()
					With emptyInstance
						' On a fresh instance these zero assignments match the existing defaults
						' and raise nothing. Only Description changes, from Nothing to
						' String.Empty, through the first clause of its setter.
						.Quantity = Decimal.Zero
						.Amount = 0
						.Description = String.Empty
						.NetSales = Decimal.Zero
						.Taxes = Decimal.Zero
						.Discounts = Decimal.Zero
						.GrossSales = Decimal.Zero
						.Voids = Decimal.Zero
						.Tips = Decimal.Zero
						.Surcharge = Decimal.Zero
						.Ord = Decimal.Zero
					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property
		#End Region

        #Region "Methods: PropertyInfo"
        ''' <summary>
        ''' Builds a new collection on each call by reflecting the eleven public properties by name.
        ''' GetProperty returns Nothing for a name it cannot find, so a renamed property must be
        ''' renamed here too.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
            With GetType(DailyFinancial)
                properties.Add(.GetProperty("Quantity"))
                properties.Add(.GetProperty("Amount"))
                properties.Add(.GetProperty("Description"))
                properties.Add(.GetProperty("NetSales"))
                properties.Add(.GetProperty("Taxes"))
                properties.Add(.GetProperty("Discounts"))
                properties.Add(.GetProperty("GrossSales"))
                properties.Add(.GetProperty("Voids"))
                properties.Add(.GetProperty("Tips"))
                properties.Add(.GetProperty("Surcharge"))
                properties.Add(.GetProperty("Ord"))
            End With
            Return properties
        End Function

        ''' <summary>
        ''' Returns the same set as PropertyInformation; DailyFinancialList.CreateReader passes it
        ''' to the MxBusinessObjectDataReader it creates.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace
