' Describes one line of a product sales mix and provides a list type that loads many such lines.
' Each line holds an item code, description, list and sold unit prices, sold quantity and amount,
' promotion, sampling, waste and refund counts, an entry date and a brand. The list's reader
' constructor calls Read once per row and builds one item per row with closeAfterRead False, then
' closes the reader itself at the end; its DataTable constructor builds one item per row. A setter
' that changes a value clears the cached Items dictionary and calls OnPropertyChanged. Missing
' numeric inputs default to Decimal.MinValue or Double.MinValue, the same values Empty uses. The
' list can be handed on as a base-entity list or wrapped in a reader whose columns follow
' PropertyInformation.
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities

''' <summary>
''' Fields are filled once by a constructor and afterwards changed only through the setters, which
''' keep the Items cache in step.
''' </summary>
<Serializable()> Public Class SalesItemProductMix
Inherits Brinofen.Common.Domain.EntityBase
#Region "Properties"
	''' <summary>
	''' Created on the first read of Empty and shared from then on.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SalesItemProductMix
	''' <summary>
	''' Name-to-value cache for Items; every setter that changes a value resets it to Nothing.
	''' </summary>
	Private _items As Dictionary (Of String, Object)
	''' <inheritdoc/>
	Public Overridable Property ItemCode () As String
		Get
			Return _itemCode
		End Get
		Set (ByVal value As String)
			' OrElse stops at the first true test, so the Equals call in the second test never
			' runs on a Nothing field. Equal strings, or Nothing over Nothing, leave the field,
			' the cache and notification untouched.
			If ((_itemCode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemCode Is Nothing)) Then
				_itemCode = value
				_items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
	''' <inheritdoc/>
	Public Overridable Property Description () As String
		Get
			Return _description
		End Get
		Set (ByVal value As String)
			If ((_description Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso Not _description Is Nothing)) Then
				_description = value
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
	''' <inheritdoc/>
	Public Overridable Property SalesUnitPrice () As Decimal
		Get
			Return _salesUnitPrice
		End Get
		Set (ByVal value As Decimal)
			' CObj boxes the Decimal, so the Nothing tests are always false and only Equals
			' decides. Decimal.Equals compares numeric value, so assigning 1.50D over 1.5D counts
			' as no change and the stored scale stays that of 1.5D.
			If ((CObj(_salesUnitPrice) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _salesUnitPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_salesUnitPrice) Is Nothing)) Then
				_salesUnitPrice = value
				_items = Nothing
				OnPropertyChanged("SalesUnitPrice")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitPrice As Decimal
	''' <inheritdoc/>
	Public Overridable Property SoldUnitPrice () As Double
		Get
			Return _soldUnitPrice
		End Get
		Set (ByVal value As Double)
			' The same boxed test applies to Double. Double.Equals treats NaN as equal to NaN and
			' 0.0 as equal to -0.0, so reassigning either is skipped.
			If ((CObj(_soldUnitPrice) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _soldUnitPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_soldUnitPrice) Is Nothing)) Then
				_soldUnitPrice = value
				_items = Nothing
				OnPropertyChanged("SoldUnitPrice")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldUnitPrice As Double
	''' <inheritdoc/>
	Public Overridable Property SoldCount () As Double
		Get
			Return _soldCount
		End Get
		Set (ByVal value As Double)
			If ((CObj(_soldCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _soldCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_soldCount) Is Nothing)) Then
				_soldCount = value
				_items = Nothing
				OnPropertyChanged("SoldCount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldCount As Double
	''' <inheritdoc/>
	Public Overridable Property SoldAmount () As Decimal
		Get
			Return _soldAmount
		End Get
		Set (ByVal value As Decimal)
			If ((CObj(_soldAmount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _soldAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_soldAmount) Is Nothing)) Then
				_soldAmount = value
				_items = Nothing
				OnPropertyChanged("SoldAmount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldAmount As Decimal
	''' <inheritdoc/>
	Public Overridable Property POSPromoCount () As Double
		Get
			Return _pOSPromoCount
		End Get
		Set (ByVal value As Double)
			If ((CObj(_pOSPromoCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pOSPromoCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pOSPromoCount) Is Nothing)) Then
				_pOSPromoCount = value
				_items = Nothing
				OnPropertyChanged("POSPromoCount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSPromoCount As Double
	''' <inheritdoc/>
	Public Overridable Property OtherPromoCount () As Double
		Get
			Return _otherPromoCount
		End Get
		Set (ByVal value As Double)
			If ((CObj(_otherPromoCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _otherPromoCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_otherPromoCount) Is Nothing)) Then
				_otherPromoCount = value
				_items = Nothing
				OnPropertyChanged("OtherPromoCount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherPromoCount As Double
	''' <inheritdoc/>
	Public Overridable Property POSSampledCount () As Double
		Get
			Return _pOSSampledCount
		End Get
		Set (ByVal value As Double)
			If ((CObj(_pOSSampledCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pOSSampledCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pOSSampledCount) Is Nothing)) Then
				_pOSSampledCount = value
				_items = Nothing
				OnPropertyChanged("POSSampledCount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSSampledCount As Double
	''' <inheritdoc/>
	Public Overridable Property OtherSampledCount () As Double
		Get
			Return _otherSampledCount
		End Get
		Set (ByVal value As Double)
			If ((CObj(_otherSampledCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _otherSampledCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_otherSampledCount) Is Nothing)) Then
				_otherSampledCount = value
				_items = Nothing
				OnPropertyChanged("OtherSampledCount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherSampledCount As Double
	''' <inheritdoc/>
	Public Overridable Property POSWasteCount () As Double
		Get
			Return _pOSWasteCount
		End Get
		Set (ByVal value As Double)
			If ((CObj(_pOSWasteCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pOSWasteCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pOSWasteCount) Is Nothing)) Then
				_pOSWasteCount = value
				_items = Nothing
				OnPropertyChanged("POSWasteCount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSWasteCount As Double
	''' <inheritdoc/>
	Public Overridable Property OtherWasteCount () As Double
		Get
			Return _otherWasteCount
		End Get
		Set (ByVal value As Double)
			If ((CObj(_otherWasteCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _otherWasteCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_otherWasteCount) Is Nothing)) Then
				_otherWasteCount = value
				_items = Nothing
				OnPropertyChanged("OtherWasteCount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherWasteCount As Double
	''' <inheritdoc/>
	Public Overridable Property RefundCount () As Double
		Get
			Return _refundCount
		End Get
		Set (ByVal value As Double)
			If ((CObj(_refundCount) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _refundCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_refundCount) Is Nothing)) Then
				_refundCount = value
				_items = Nothing
				OnPropertyChanged("RefundCount")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _refundCount As Double
	''' <inheritdoc/>
	Public Overridable Property ItemEntryDate () As DateTime
		Get
			Return _itemEntryDate
		End Get
		Set (ByVal value As DateTime)
			' DateTime.Equals compares ticks only, so a date with the same ticks but a different
			' Kind counts as equal and is not stored.
			If ((CObj(_itemEntryDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _itemEntryDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemEntryDate) Is Nothing)) Then
				_itemEntryDate = value
				_items = Nothing
				OnPropertyChanged("ItemEntryDate")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemEntryDate As DateTime
	''' <inheritdoc/>
	Public Overridable Property Brand () As String
		Get
			Return _brand
		End Get
		Set (ByVal value As String)
			If ((_brand Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _brand.Equals(value)) OrElse (value Is Nothing AndAlso Not _brand Is Nothing)) Then
				_brand = value
				_items = Nothing
				OnPropertyChanged("Brand")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brand As String
#End Region
#Region "Constructors"
	Public Sub New ()
	End Sub
	''' <summary>
	''' Writes the fields directly, so no OnPropertyChanged call is made and the cache stays
	''' Nothing.
	''' </summary>
	Public Sub New (ByVal itemCode As String, ByVal description As String, ByVal salesUnitPrice As Decimal, ByVal soldUnitPrice As Double, ByVal soldCount As Double, ByVal soldAmount As Decimal, ByVal pOSPromoCount As Double, ByVal otherPromoCount As Double, ByVal pOSSampledCount As Double, ByVal otherSampledCount As Double, ByVal pOSWasteCount As Double, ByVal otherWasteCount As Double, ByVal refundCount As Double, ByVal itemEntryDate As DateTime, ByVal brand As String)
		_itemCode = itemCode
		_description = description
		_salesUnitPrice = salesUnitPrice
		_soldUnitPrice = soldUnitPrice
		_soldCount = soldCount
		_soldAmount = soldAmount
		_pOSPromoCount = pOSPromoCount
		_otherPromoCount = otherPromoCount
		_pOSSampledCount = pOSSampledCount
		_otherSampledCount = otherSampledCount
		_pOSWasteCount = pOSWasteCount
		_otherWasteCount = otherWasteCount
		_refundCount = refundCount
		_itemEntryDate = itemEntryDate
		_brand = brand
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal row As DataRow)
		' Reads each column by name from the row, passing Nothing for strings, MinValue for the
		' numbers and DATETIME_NULL for the date as defaults. Code that checks for absent data has
		' to compare against these same values.
		_itemCode = TryGetValueFromRow(row, "ItemCode", CType(Nothing, String))
		_description = TryGetValueFromRow(row, "Description", CType(Nothing, String))
		_salesUnitPrice = TryGetValueFromRow(row, "SalesUnitPrice", Decimal.MinValue)
		_soldUnitPrice = TryGetValueFromRow(row, "SoldUnitPrice", Double.MinValue)
		_soldCount = TryGetValueFromRow(row, "SoldCount", Double.MinValue)
		_soldAmount = TryGetValueFromRow(row, "SoldAmount", Decimal.MinValue)
		_pOSPromoCount = TryGetValueFromRow(row, "POSPromoCount", Double.MinValue)
		_otherPromoCount = TryGetValueFromRow(row, "OtherPromoCount", Double.MinValue)
		_pOSSampledCount = TryGetValueFromRow(row, "POSSampledCount", Double.MinValue)
		_otherSampledCount = TryGetValueFromRow(row, "OtherSampledCount", Double.MinValue)
		_pOSWasteCount = TryGetValueFromRow(row, "POSWasteCount", Double.MinValue)
		_otherWasteCount = TryGetValueFromRow(row, "OtherWasteCount", Double.MinValue)
		_refundCount = TryGetValueFromRow(row, "RefundCount", Double.MinValue)
		_itemEntryDate = TryGetValueFromRow(row, "ItemEntryDate", MxConstants.DATETIME_NULL)
		_brand = TryGetValueFromRow(row, "Brand", CType(Nothing, String))
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal reader As IDataReader)
		' Passes True, so the reader is closed after this single record; the list constructor uses
		' the other overload to keep reading.
		Me.New(reader, True)
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads the reader's current row, so Read must already have positioned it; the defaults
		' match those of the row constructor.
		_itemCode = TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
		_description = TryGetValueFromReader(reader, "Description", CType(Nothing, String))
		_salesUnitPrice = TryGetValueFromReader(reader, "SalesUnitPrice", Decimal.MinValue)
		_soldUnitPrice = TryGetValueFromReader(reader, "SoldUnitPrice", Double.MinValue)
		_soldCount = TryGetValueFromReader(reader, "SoldCount", Double.MinValue)
		_soldAmount = TryGetValueFromReader(reader, "SoldAmount", Decimal.MinValue)
		_pOSPromoCount = TryGetValueFromReader(reader, "POSPromoCount", Double.MinValue)
		_otherPromoCount = TryGetValueFromReader(reader, "OtherPromoCount", Double.MinValue)
		_pOSSampledCount = TryGetValueFromReader(reader, "POSSampledCount", Double.MinValue)
		_otherSampledCount = TryGetValueFromReader(reader, "OtherSampledCount", Double.MinValue)
		_pOSWasteCount = TryGetValueFromReader(reader, "POSWasteCount", Double.MinValue)
		_otherWasteCount = TryGetValueFromReader(reader, "OtherWasteCount", Double.MinValue)
		_refundCount = TryGetValueFromReader(reader, "RefundCount", Double.MinValue)
		_itemEntryDate = TryGetValueFromReader(reader, "ItemEntryDate", MxConstants.DATETIME_NULL)
		_brand = TryGetValueFromReader(reader, "Brand", CType(Nothing, String))
		' Closes the reader only when asked; the list constructor passes False so it can keep
		' calling Read.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal dictionary As IDictionary)
		' Unlike the row and reader constructors, the strings here default to String.Empty,
		' matching Empty. An absent ItemCode therefore reads as an empty string when built from a
		' dictionary but as Nothing when built from a row.
		_itemCode = TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
		_description = TryGetValueFromDictionary(dictionary, "Description", String.Empty)
		_salesUnitPrice = TryGetValueFromDictionary(dictionary, "SalesUnitPrice", Decimal.MinValue)
		_soldUnitPrice = TryGetValueFromDictionary(dictionary, "SoldUnitPrice", Double.MinValue)
		_soldCount = TryGetValueFromDictionary(dictionary, "SoldCount", Double.MinValue)
		_soldAmount = TryGetValueFromDictionary(dictionary, "SoldAmount", Decimal.MinValue)
		_pOSPromoCount = TryGetValueFromDictionary(dictionary, "POSPromoCount", Double.MinValue)
		_otherPromoCount = TryGetValueFromDictionary(dictionary, "OtherPromoCount", Double.MinValue)
		_pOSSampledCount = TryGetValueFromDictionary(dictionary, "POSSampledCount", Double.MinValue)
		_otherSampledCount = TryGetValueFromDictionary(dictionary, "OtherSampledCount", Double.MinValue)
		_pOSWasteCount = TryGetValueFromDictionary(dictionary, "POSWasteCount", Double.MinValue)
		_otherWasteCount = TryGetValueFromDictionary(dictionary, "OtherWasteCount", Double.MinValue)
		_refundCount = TryGetValueFromDictionary(dictionary, "RefundCount", Double.MinValue)
		_itemEntryDate = TryGetValueFromDictionary(dictionary, "ItemEntryDate", MxConstants.DATETIME_NULL)
		_brand = TryGetValueFromDictionary(dictionary, "Brand", String.Empty)
	End Sub
#End Region
#Region "Methods"
	<System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items As Dictionary (Of String, Object)
		Get
			' Holds fifteen entries in declaration order; Decimal, Double and DateTime values are
			' boxed copies taken when the cache is built.
			If _items Is Nothing Then
				_items = New Dictionary (Of String, Object)
				_items.Add("ItemCode", _itemCode)
				_items.Add("Description", _description)
				_items.Add("SalesUnitPrice", _salesUnitPrice)
				_items.Add("SoldUnitPrice", _soldUnitPrice)
				_items.Add("SoldCount", _soldCount)
				_items.Add("SoldAmount", _soldAmount)
				_items.Add("POSPromoCount", _pOSPromoCount)
				_items.Add("OtherPromoCount", _otherPromoCount)
				_items.Add("POSSampledCount", _pOSSampledCount)
				_items.Add("OtherSampledCount", _otherSampledCount)
				_items.Add("POSWasteCount", _pOSWasteCount)
				_items.Add("OtherWasteCount", _otherWasteCount)
				_items.Add("RefundCount", _refundCount)
				_items.Add("ItemEntryDate", _itemEntryDate)
				_items.Add("Brand", _brand)
			End If
			Return _items
		End Get
	End Property
#End Region
#Region "Shared Methods"
	''' <summary>
	''' Gets an instance of <see cref="SalesItemProductMix"/>  containing default values.
	''' </summary>
	Public Shared ReadOnly Property Empty() As SalesItemProductMix
		Get
			' Every call after the first returns this same instance, so setting a property on it
			' changes what later callers of Empty see.
			If _empty Is Nothing Then
				Dim emptyInstance As New SalesItemProductMix
                ' A new instance holds Nothing and zeros, so each string and numeric assignment
                ' below is a real change that runs the setter's change path. For example,
                ' SoldCount goes from 0.0 to Double.MinValue, clears the cache and calls
                ' OnPropertyChanged.
                With emptyInstance
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .SalesUnitPrice = Decimal.MinValue
                    .SoldUnitPrice = Double.MinValue
                    .SoldCount = Double.MinValue
                    .SoldAmount = Decimal.MinValue
                    .POSPromoCount = Double.MinValue
                    .OtherPromoCount = Double.MinValue
                    .POSSampledCount = Double.MinValue
                    .OtherSampledCount = Double.MinValue
                    .POSWasteCount = Double.MinValue
                    .OtherWasteCount = Double.MinValue
                    .RefundCount = Double.MinValue
                    .ItemEntryDate = MxConstants.DATETIME_NULL
                    .Brand = String.Empty
                End With
                _empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
	''' <summary>
	''' Gets a collection of the public properties contained in type <see cref="SalesItemProductMix"/> .
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim type As Type = GetType (SalesItemProductMix)
		Dim props As PropertyInfoCollection = New PropertyInfoCollection
		' GetProperty returns Nothing for a name with no matching public property. The order of
		' these calls sets the column order used by ReaderPropertyInformation and CreateReader.
		props.Add (type.GetProperty("ItemCode"))
		props.Add (type.GetProperty("Description"))
		props.Add (type.GetProperty("SalesUnitPrice"))
		props.Add (type.GetProperty("SoldUnitPrice"))
		props.Add (type.GetProperty("SoldCount"))
		props.Add (type.GetProperty("SoldAmount"))
		props.Add (type.GetProperty("POSPromoCount"))
		props.Add (type.GetProperty("OtherPromoCount"))
		props.Add (type.GetProperty("POSSampledCount"))
		props.Add (type.GetProperty("OtherSampledCount"))
		props.Add (type.GetProperty("POSWasteCount"))
		props.Add (type.GetProperty("OtherWasteCount"))
		props.Add (type.GetProperty("RefundCount"))
		props.Add (type.GetProperty("ItemEntryDate"))
		props.Add (type.GetProperty("Brand"))
		Return props
	End Function
	''' <summary>
	''' Gets a collection of the public properties contained in type <see cref="SalesItemProductMix"/>  to be used 
	''' with classes that implement <see cref="IMxBusinessObjectDataReader"/> .
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Returns the same members in the same order as PropertyInformation.
		Return PropertyInformation()
	End Function
#End Region
End Class
''' <summary>
''' Represents a collection of <see cref="SalesItemProductMix"/>  instances.
''' </summary>
<Serializable()> Public Class SalesItemProductMixList
Inherits List(Of SalesItemProductMix)
#Region "Constructors"
	''' <inheritdoc/>
	Public Sub New()
		MyBase.New
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal collection As IEnumerable(Of SalesItemProductMix))
		' Copies the element references into the new list, so later additions to or removals from
		' collection do not affect it.
		MyBase.New(collection)
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal reader As IDataReader)
		' Passes True, so the reader is closed once all rows have been consumed.
		Me.New(reader, True)
	End Sub
	''' <inheritdoc/>
	Public Sub New (ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Finally runs even when building an item throws, so the reader is still closed on failure
		' if closeAfterRead is True. IsClosed is checked first so an already closed reader is not
		' closed again.
		Try
			' Read advances before each item is built, so every item constructor sees a positioned
			' row; a result with no rows gives an empty list.
			While reader.Read
				' False stops each item from closing the shared reader between rows.
				Me.Add(New SalesItemProductMix(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub
	Public Sub New (ByVal table As DataTable)
		Dim row As DataRow
		' One item per row, added in the table's row order.
		For Each row In table.Rows
			Me.Add(New SalesItemProductMix(row))
		Next
	End Sub
#End Region
#Region "Methods"
	''' <summary>
	''' Converts the current <see cref="SalesItemProductMixList"/> .
	''' </summary>
	Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		' ToArray copies the references into an array that widens to EntityBase. Adding or
		' removing in the returned list leaves this list unchanged, though both lists share the
		' same item instances.
		Return New List (Of Brinofen.Common.Domain.EntityBase) (Me.ToArray)
	End Function
	''' <summary>
	''' Creates an instance of <see cref="MxBusinessObjectDataReader(Of SalesItemProductMix)"/>  from the current collection.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemProductMix)
		' Passes this list and ReaderPropertyInformation, so the reader's columns follow that
		' property order.
		Return New MxBusinessObjectDataReader(Of SalesItemProductMix)(Me, SalesItemProductMix.ReaderPropertyInformation)
	End Function
#End Region
End Class
