' Holds one week's sales figures: the week-ending date, sales, transaction count and average, and
' three last-year values. Each setter acts only when the new value differs from the stored one; it
' then clears the cached Items dictionary and raises OnPropertyChanged with the property's name.
' Constructors write fields directly, so loading from a DataRow, a dictionary or explicit values
' raises no change notifications. PropertyInformation lists the seven properties for the data
' reader that WeeklySalesTrendList.CreateReader builds.
Imports Brinofen.Common.Domain

Namespace Sales
<Serializable()> Public Class WeeklySalesTrend
	Inherits EntityBase

	''' <summary>
	''' Numeric fields start at zero, the same values that the DataRow and dictionary loaders fall
	''' back to and that Empty sets.
	''' </summary>
	Private _weekEnding As Date
	Private _sales As Decimal = 0
	Private _transactionCount As Long = 0
	Private _transactionAvg As Double = 0.0
	Private _salesLY As Decimal = 0
	Private _transLY As Decimal = 0
	Private _ticketLY As Decimal = 0

	Public Overridable Property WeekEnding As Date
		Get
			Return _weekEnding
		End Get
		Set(ByVal value As Date)
			' All seven properties are value types, so CObj of either side is never Nothing. The
			' first and third clauses are therefore always False, and the test reduces to Not
			' _weekEnding.Equals(value), so setting the same date again neither clears _items nor
			' raises WeekEnding.
			If (CObj(_weekEnding) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _weekEnding.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weekEnding) IsNot Nothing) Then
				_weekEnding = value
				_items = Nothing
				OnPropertyChanged("WeekEnding")
			End If
		End Set
	End Property

	Public Overridable Property Sales As Decimal
		Get
			Return _sales
		End Get
		Set(ByVal value As Decimal)
			' Decimal.Equals compares by value, so replacing 10.5D with 10.50D counts as no change
			' and raises nothing. Going from 10.5D to 12D stores 12D, clears the cache and raises
			' "Sales".
			If (CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing) Then
				_sales = value
				_items = Nothing
				OnPropertyChanged("Sales")
			End If
		End Set
	End Property

	Public Overridable Property TransactionCount As Long
		Get
			Return _transactionCount
		End Get
		Set(ByVal value As Long)
			If (CObj(_transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing) Then
				_transactionCount = value
				_items = Nothing
				OnPropertyChanged("TransactionCount")
			End If
		End Set
	End Property

	Public Overridable Property TransactionAvg As Double
		Get
			Return _transactionAvg
		End Get
		Set(ByVal value As Double)
			' Double.Equals treats NaN as equal to NaN, so assigning NaN over NaN raises nothing.
			If (CObj(_transactionAvg) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionAvg.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionAvg) IsNot Nothing) Then
				_transactionAvg = value
				_items = Nothing
				OnPropertyChanged("TransactionAvg")
			End If
		End Set
	End Property

	Public Overridable Property SalesLY As Decimal
		Get
			Return _salesLY
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_salesLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesLY) IsNot Nothing) Then
				_salesLY = value
				_items = Nothing
				OnPropertyChanged("SalesLY")
			End If
		End Set
	End Property

	Public Overridable Property TransLY As Decimal
		Get
			Return _transLY
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_transLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transLY) IsNot Nothing) Then
				_transLY = value
				_items = Nothing
				OnPropertyChanged("TransLY")
			End If
		End Set
	End Property

	Public Overridable Property TicketLY As Decimal
		Get
			Return _ticketLY
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_ticketLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _ticketLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ticketLY) IsNot Nothing) Then
				_ticketLY = value
				_items = Nothing
				OnPropertyChanged("TicketLY")
			End If
		End Set
	End Property

	''' <summary>
	''' WeekEnding stays at the default Date value rather than DATETIME_NULL, which the loaders and
	''' Empty use.
	''' </summary>
	Public Sub New()
	End Sub

	Public Sub New(ByVal weekEnding As DateTime, ByVal sales As Decimal, ByVal transactionCount As Long, ByVal transactionAvg As Double, ByVal salesLY As Decimal, ByVal transLY As Decimal, ByVal ticketLY As Decimal)
		_weekEnding = weekEnding
		_sales = sales
		_transactionCount = transactionCount
		_transactionAvg = transactionAvg
		_salesLY = salesLY
		_transLY = transLY
		_ticketLY = ticketLY
	End Sub

	''' <summary>
	''' Loads one DataTable row; WeeklySalesTrendList calls this for each row. The last argument for
	''' each column is its fallback: zero for the numbers and DATETIME_NULL for the date.
	''' </summary>
	Public Sub New(ByVal row As DataRow)
		_weekEnding = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Date)(row, "WeekEnding", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		_sales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Sales", Decimal.Zero)
		_transactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Long)(row, "TransactionCount", 0)
		_transactionAvg = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Double)(row, "TransactionAvg", 0.0)
		_salesLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SalesLY", Decimal.Zero)
		_transLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TransLY", Decimal.Zero)
		_ticketLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TicketLY", Decimal.Zero)
	End Sub

	''' <summary>
	''' Reads the same keys that Items writes, so a dictionary obtained from Items lines up with
	''' every key looked up here.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_weekEnding = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "WeekEnding", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		_sales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", Decimal.Zero)
		_transactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionCount", 0)
		_transactionAvg = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TransactionAvg", 0.0)
		_salesLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLY", Decimal.Zero)
		_transLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransLY", Decimal.Zero)
		_ticketLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TicketLY", Decimal.Zero)
	End Sub

	''' <summary>
	''' Snapshot of boxed field values built on demand; any setter that sees a changed value
	''' discards it.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	<Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built in the same order as PropertyInformation. Add throws on a duplicate key, so
			' the seven names must stay distinct.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("WeekEnding", Me._weekEnding)
				_items.Add("Sales", Me._sales)
				_items.Add("TransactionCount", Me._transactionCount)
				_items.Add("TransactionAvg", Me._transactionAvg)
				_items.Add("SalesLY", Me._salesLY)
				_items.Add("TransLY", Me._transLY)
				_items.Add("TicketLY", Me._ticketLY)
			End If
			Return _items
		End Get
	End Property

	Private Shared _empty As WeeklySalesTrend
	Public Shared ReadOnly Property Empty() As WeeklySalesTrend
		Get
			' Created once and then shared, so changing a property on it alters it for all later
			' callers. The numeric fields already start at zero, so those assignments fail the
			' setter's equality test and change nothing; only WeekEnding can actually be written
			' here.
			If _empty Is Nothing Then
				Dim emptyInstance As New WeeklySalesTrend
				With emptyInstance
					.WeekEnding = RENVATEC.Utilities.MxConstants.DATETIME_NULL
					.Sales = Decimal.Zero
					.TransactionCount = 0
					.TransactionAvg = 0.0
					.SalesLY = Decimal.Zero
					.TransLY = Decimal.Zero
					.TicketLY = Decimal.Zero
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on every call. Type.GetProperty returns Nothing for an unknown name,
	''' so renaming a property without updating its string here puts Nothing into the list.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Dim infoList As New RENVATEC.Utilities.PropertyInfoCollection
		With GetType(WeeklySalesTrend)
			infoList.Add(.GetProperty("WeekEnding"))
			infoList.Add(.GetProperty("Sales"))
			infoList.Add(.GetProperty("TransactionCount"))
			infoList.Add(.GetProperty("TransactionAvg"))
			infoList.Add(.GetProperty("SalesLY"))
			infoList.Add(.GetProperty("TransLY"))
			infoList.Add(.GetProperty("TicketLY"))
		End With
		Return infoList
	End Function
	''' <summary>
	''' Returns the same seven-property list as PropertyInformation;
	''' WeeklySalesTrendList.CreateReader hands it to MxBusinessObjectDataReader.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Return PropertyInformation()
	End Function

End Class
End Namespace
