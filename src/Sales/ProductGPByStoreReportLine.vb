' Holds one line of a per-store product gross-profit report: two text fields, Entity and State,
' and six Decimal amounts. All values are stored as supplied and nothing is computed here, so
' GrossProfit and GPPercentage agree with Sales and CostOfSales only if the source data makes them
' agree. Lines are filled from a DataRow or a dictionary through DataHelper, not from a data
' reader, and there is no copy constructor, unlike the price-template entities. Setters keep the
' same change-only rule, clearing the Items snapshot and raising a notification. Empty is a shared
' blank line, and PropertyInformation lists the eight properties in order.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Security
Imports System.Web.HttpUtility

Namespace Sales
''' ----------------------------------------------------------------------------
''' <summary>
''' Report Line for the product gross profit by store report
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class ProductGPByStoreReportLine
	Inherits EntityBase

#Region "Constructors"

	Public Sub New()

	End Sub

	''' <summary>
	''' Assigns the fields directly, so no notifications are raised, and nothing checks that
	''' grossProfit or gPPercentage match the other amounts.
	''' </summary>
	Public Sub New(entity As String, _
                  state As String, _
                  sales As Decimal, _
                  qty As Decimal, _
                  sellingPrice As Decimal, _
                  costOfSales As Decimal, _
                  grossProfit As Decimal, _
                  gPPercentage As Decimal)
		Me._entity = entity
		Me._state = state
		Me._sales = sales
		Me._qty = qty
		Me._sellingPrice = sellingPrice
		Me._costOfSales = costOfSales
		Me._grossProfit = grossProfit
		Me._gPPercentage = gPPercentage
	End Sub

	''' <summary>
	''' Column names must match these strings exactly, for example "GPPercentage". The fallback
	''' passed for each Decimal is 0D and for each string Nothing, so a missing amount is
	''' indistinguishable from a real zero.
	''' </summary>
	Public Sub New(row As DataRow)

		Me._entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
		Me._state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
		Me._sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", 0D)
		Me._qty = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty", 0D)
		Me._sellingPrice = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SellingPrice", 0D)
		Me._costOfSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CostOfSales", 0D)
		Me._grossProfit = DataHelper.TryGetValueFromRow(Of Decimal)(row, "GrossProfit", 0D)
		Me._gPPercentage = DataHelper.TryGetValueFromRow(Of Decimal)(row, "GPPercentage", 0D)
	End Sub

	''' <summary>
	''' Reads the same keys as the DataRow constructor, but the string fallbacks are String.Empty
	''' rather than Nothing.
	''' </summary>
	Public Sub New(dictionary As IDictionary)

		Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
		Me._state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
		Me._sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", 0D)
		Me._qty = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty", 0D)
		Me._sellingPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SellingPrice", 0D)
		Me._costOfSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CostOfSales", 0D)
		Me._grossProfit = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossProfit", 0D)
		Me._gPPercentage = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "GPPercentage", 0D)
	End Sub

#End Region

#Region "Data Property"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entity As String
	Public Overridable Property Entity() As String
		Get
			Return _entity
		End Get
		Set(value As String)
			' The comparison is ordinal and case-sensitive: replacing "abc" with "ABC" counts as a
			' change and notifies.
			If _entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
				_entity = value
				_items = Nothing
				OnPropertyChanged("Entity")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _state As String
	Public Overridable Property State() As String
		Get
			Return _state
		End Get
		Set(value As String)
			If _state Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _state.Equals(value)) OrElse (value Is Nothing AndAlso _state IsNot Nothing) Then
				_state = value
				_items = Nothing
				OnPropertyChanged("State")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sales As Decimal = 0D
	Public Overridable Property Sales() As Decimal
		Get
			Return _sales
		End Get
		Set(value As Decimal)
			' Decimal.Equals compares value, not scale. With 12.50 stored, setting 12.5 is treated
			' as unchanged, so the stored 12.50 keeps its two decimal places and no notification
			' fires.
			If CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing) Then
				_sales = value
				_items = Nothing
				OnPropertyChanged("Sales")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _qty As Decimal = 0D
	Public Overridable Property Qty() As Decimal
		Get
			Return _qty
		End Get
		Set(value As Decimal)
			If CObj(_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_qty) IsNot Nothing) Then
				_qty = value
				_items = Nothing
				OnPropertyChanged("Qty")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sellingPrice As Decimal = 0D
	Public Overridable Property SellingPrice() As Decimal
		Get
			Return _sellingPrice
		End Get
		Set(value As Decimal)
			If CObj(_sellingPrice) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sellingPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sellingPrice) IsNot Nothing) Then
				_sellingPrice = value
				_items = Nothing
				OnPropertyChanged("SellingPrice")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _costOfSales As Decimal = 0D
	Public Overridable Property CostOfSales() As Decimal
		Get
			Return _costOfSales
		End Get
		Set(value As Decimal)
			If CObj(_costOfSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _costOfSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_costOfSales) IsNot Nothing) Then
				_costOfSales = value
				_items = Nothing
				OnPropertyChanged("CostOfSales")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _grossProfit As Decimal = 0D
	Public Overridable Property GrossProfit() As Decimal
		Get
			Return _grossProfit
		End Get
		Set(value As Decimal)
			If CObj(_grossProfit) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _grossProfit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_grossProfit) IsNot Nothing) Then
				_grossProfit = value
				_items = Nothing
				OnPropertyChanged("GrossProfit")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _gPPercentage As Decimal = 0D
	Public Overridable Property GPPercentage() As Decimal
		Get
			Return _gPPercentage
		End Get
		Set(value As Decimal)
			' GPPercentage is never recalculated here when Sales, CostOfSales or GrossProfit
			' change; each amount is set independently by the caller.
			If CObj(_gPPercentage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _gPPercentage.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_gPPercentage) IsNot Nothing) Then
				_gPPercentage = value
				_items = Nothing
				OnPropertyChanged("GPPercentage")
			End If
		End Set
	End Property

#End Region

#Region "Custom Property"


#End Region

#Region "Dictionary"

	Private _items As Dictionary(Of String, Object)
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Keys match the property names, and the snapshot is rebuilt after any setter clears
			' it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()

				_items.Add("Entity", Me._entity)
				_items.Add("State", Me._state)
				_items.Add("Sales", Me._sales)
				_items.Add("Qty", Me._qty)
				_items.Add("SellingPrice", Me._sellingPrice)
				_items.Add("CostOfSales", Me._costOfSales)
				_items.Add("GrossProfit", Me._grossProfit)
				_items.Add("GPPercentage", Me._gPPercentage)
			End If
			Return _items
		End Get
	End Property

#End Region

#Region "Empty Property"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As ProductGPByStoreReportLine
	Public Shared ReadOnly Property Empty() As ProductGPByStoreReportLine
		Get
			' Shared by all callers once created. Setting the six amounts to 0D matches their
			' field defaults, so those setters raise nothing. Only Entity and State, which move
			' from Nothing to String.Empty, notify.
			If _empty Is Nothing Then
				Dim emptyInstance As New ProductGPByStoreReportLine

				With emptyInstance
					.Entity = String.Empty
					.State = String.Empty
					.Sales = 0D
					.Qty = 0D
					.SellingPrice = 0D
					.CostOfSales = 0D
					.GrossProfit = 0D
					.GPPercentage = 0D
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

#Region "PropertyInformation"

	''' <summary>
	''' The order of these calls sets the order in the returned collection. A property renamed
	''' without updating its string here produces a Nothing entry.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim propColl As New PropertyInfoCollection()

		Dim classType As Type = GetType(ProductGPByStoreReportLine)

		propColl.Add(classType.GetProperty("Entity"))
		propColl.Add(classType.GetProperty("State"))
		propColl.Add(classType.GetProperty("Sales"))
		propColl.Add(classType.GetProperty("Qty"))
		propColl.Add(classType.GetProperty("SellingPrice"))
		propColl.Add(classType.GetProperty("CostOfSales"))
		propColl.Add(classType.GetProperty("GrossProfit"))
		propColl.Add(classType.GetProperty("GPPercentage"))
		Return propColl
	End Function

	''' <summary>
	''' Shadows the base member and returns the same eight properties as PropertyInformation.
	''' </summary>
	Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
		Return ProductGPByStoreReportLine.PropertyInformation()
	End Function

#End Region
End Class
End Namespace
