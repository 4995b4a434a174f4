' Holds one period's or one day's Comp, NonComp and Total sales, transaction and day figures, plus
' CompSalesLY and CompTransLY as the comparison baseline, and derives averages and ratios from
' them. Values come in through a DataRow, a dictionary, the full-argument constructor or the
' property setters. The constructors write the fields directly and raise no change notifications.
' Each setter raises OnPropertyChanged only when the value really changes, and it also drops the
' cached Items dictionary. Every derived member reads the nullable properties on each call, yields
' 0 or a caller-chosen default when an input is missing or a divisor is zero, and rounds to four
' decimals.
Imports System.Configuration
Imports System.Data.SqlClient
Imports Brinofen.Common.Data
Imports Brinofen.Common.Data.SqlParamUtil
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Configuration

Namespace Welmera
	<Serializable()> Public Class ComparableStoreAnalysis
		Inherits Brinofen.Common.Domain.EntityBase

#Region "Declarations"

		''' <summary>
		''' Every stored value is nullable, and Nothing means the source supplied no figure. The
		''' derived members below treat Nothing exactly like a zero divisor and return their
		''' fallback instead of throwing.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodNo As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tradingDate As System.Nullable(Of DateTime)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compSales As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nonCompSales As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compSalesLY As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compTrans As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nonCompTrans As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compTransLY As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compDays As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nonCompDays As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalSales As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalTrans As System.Nullable(Of Double)
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalDays As System.Nullable(Of Double)

#End Region

#Region "Non Persisted Properties"

		''' <summary>
		''' Baseline sales per baseline transaction, for example 900 / 45 = 20.
		''' CompTickPercentageDbl uses the 0 returned for missing or zero inputs as its signal that
		''' there is no data.
		''' </summary>
		Public ReadOnly Property ATCompStoresLY() As Double
			Get
				If Not CompSalesLY.HasValue OrElse Not CompTransLY.HasValue OrElse CompTransLY.Value = 0.0 Then
					Return 0.0
				End If
				Return Math.Round(CompSalesLY.Value/CompTransLY.Value, 4)
			End Get
		End Property

		''' <summary>
		''' Total transactions per total day, for example 700 / 7 = 100. The result is 0 when either
		''' figure is missing or TotalDays is 0, so a real zero and absent data look the same.
		''' </summary>
		Public ReadOnly Property ADTTotal() As Double
			Get
				If Not TotalTrans.HasValue OrElse Not TotalDays.HasValue OrElse TotalDays.Value = 0.0 Then
					Return 0.0
				End If
				Return Math.Round(TotalTrans.Value/TotalDays.Value, 4)
			End Get
		End Property

		''' <summary>
		''' Same pattern for the Comp group: CompTrans / CompDays, for example 300 / 6 = 50, or 0
		''' when either is missing or CompDays is 0.
		''' </summary>
		Public ReadOnly Property ADTCompStores() As Double
			Get
				If Not CompTrans.HasValue OrElse Not CompDays.HasValue OrElse CompDays.Value = 0.0 Then
					Return 0.0
				End If
				Return Math.Round(CompTrans.Value/CompDays.Value, 4)
			End Get
		End Property

		''' <summary>
		''' NonComp counterpart of ADTCompStores: NonCompTrans / NonCompDays, or 0 when either is
		''' missing or NonCompDays is 0.
		''' </summary>
		Public ReadOnly Property ADTNonCompStores() As Double
			Get
				If Not NonCompTrans.HasValue OrElse Not NonCompDays.HasValue OrElse NonCompDays.Value = 0.0 Then
					Return 0.0
				End If
				Return Math.Round(NonCompTrans.Value/NonCompDays.Value, 4)
			End Get
		End Property

		''' <summary>
		''' Total sales per total transaction, for example 5000 / 200 = 25, rounded to four
		''' decimals. The result is 0 when TotalTrans is missing or zero.
		''' </summary>
		Public ReadOnly Property ATTotal() As Double
			Get
				If Not TotalSales.HasValue OrElse Not TotalTrans.HasValue OrElse TotalTrans.Value = 0.0 Then
					Return 0.0
				End If
				Return Math.Round(TotalSales.Value/TotalTrans.Value, 4)
			End Get
		End Property

		''' <summary>
		''' Comp sales per Comp transaction, for example 1000 / 40 = 25. This is the current-side
		''' input to CompTickPercentageDbl.
		''' </summary>
		Public ReadOnly Property ATCompStores() As Double
			Get
				If Not CompSales.HasValue OrElse Not CompTrans.HasValue OrElse CompTrans.Value = 0.0 Then
					Return 0.0
				End If
				Return Math.Round(CompSales.Value/CompTrans.Value, 4)
			End Get
		End Property

		''' <summary>
		''' NonComp sales per NonComp transaction, guarded and rounded the same way as ATCompStores.
		''' </summary>
		Public ReadOnly Property ATNonCompStores() As Double
			Get
				If Not NonCompSales.HasValue OrElse Not NonCompTrans.HasValue OrElse NonCompTrans.Value = 0.0 Then
					Return 0.0
				End If
				Return Math.Round(NonCompSales.Value/NonCompTrans.Value, 4)
			End Get
		End Property

		''' <summary>
		''' Builds a "M-d" label, with no zero padding, from TradingDate when one is set. So month
		''' 3, day 5 gives "3-5", and periods is never consulted. Without a TradingDate, the label
		''' comes from the end date of the period whose key matches PeriodNo.
		''' </summary>
		Public Function DayOrWeekCategory(ByVal periods As MxPeriodList) As String

			If TradingDate.HasValue Then
				Return TradingDate.Value.ToString("M-d")
			End If

			' The key is FiscalYear, a dash, and PeriodNo padded to two digits: period 7 becomes
			' "07", while 12 stays "12". The comparison is ordinal and case-sensitive.
			' SingleOrDefault throws InvalidOperationException if more than one period produces
			' the same key.
			Dim period As MxPeriod = periods.SingleOrDefault(Function (x As MxPeriod) _
					String.Equals(PeriodNo, x.FiscalYear & "-" & CStr(x.PeriodNo).PadLeft(2, "0"c)))
			' No matching period, including a Nothing or empty PeriodNo, yields an empty label
			' rather than an exception.
			If period Is Nothing Then
				Return String.Empty
			End If
			Return period.EndDate.ToString("M-d")
		End Function

		''' <summary>
		''' Ratio of CompSales to CompSalesLY minus 1, so 110 against 100 gives 0.1, and 90 against
		''' 100 gives -0.1. The default is returned when either value is missing or the baseline is
		''' 0. Math.Round uses banker's rounding at the fourth decimal.
		''' </summary>
		Public Function CompPercentageDbl(Optional ByVal defaultForEmpty As Double = 0.0) As Double
			If Not CompSales.HasValue OrElse Not CompSalesLY.HasValue OrElse CompSalesLY.Value = 0.0 Then
				Return defaultForEmpty
			End If
			Return Math.Round(CompSales.Value/CompSalesLY.Value - 1, 4)
		End Function

		''' <summary>
		''' Same ratio for transactions: CompTrans 220 against CompTransLY 200 gives 0.1. The
		''' default applies for missing inputs or a zero baseline.
		''' </summary>
		Public Function CompTransPercentageDbl(Optional defaultForEmpty As Double = 0.0) As Double
			If Not CompTrans.HasValue OrElse Not CompTransLY.HasValue OrElse CompTransLY.Value = 0.0 Then
				Return defaultForEmpty
			End If
			Return Math.Round(CompTrans.Value/CompTransLY.Value - 1, 4)
		End Function

		''' <summary>
		''' Compares average sale per transaction now and in the baseline, using the already-rounded
		''' ATCompStores and ATCompStoresLY. For example, 25 / 20 - 1 = 0.25. Either side being 0,
		''' which covers every missing-input case, returns the default.
		''' </summary>
		Public Function CompTickPercentageDbl(Optional ByVal defaultForEmpty As Double = 0.0) As Double
			If ATCompStores = 0.0 OrElse ATCompStoresLY = 0.0 Then
				Return defaultForEmpty
			End If
			Return Math.Round(ATCompStores/ATCompStoresLY - 1, 4)
		End Function

#End Region

#Region "Public Properties"

		''' <summary>
		''' Covers all three change cases explicitly: Nothing to a string, one string to a different
		''' string, and a string to Nothing. Each case clears the Items cache and raises a
		''' notification. The middle test calls Equals on _periodNo only after the first clause has
		''' ruled out a Nothing field. The comparison is ordinal, so a difference only in case
		''' counts as a change.
		''' </summary>
		Public Overridable Property PeriodNo() As String
			Get
				Return _periodNo
			End Get
			Set (ByVal value As String)
				If (_periodNo Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _periodNo.Equals(value)) OrElse (value Is Nothing AndAlso Not _periodNo Is Nothing) Then
					_periodNo = value
					_items = Nothing
					OnPropertyChanged("PeriodNo")
				End If
			End Set
		End Property

		''' <summary>
		''' Nothing to Nothing is not a change. Going from a value to Nothing is a change, because
		''' Equals against an empty nullable returns False.
		''' </summary>
		Public Overridable Property TradingDate() As System.Nullable(Of DateTime)
			Get
				Return _tradingDate
			End Get
			Set (ByVal value As System.Nullable(Of DateTime))
				If (Not _tradingDate.HasValue AndAlso value.HasValue) OrElse (_tradingDate.HasValue AndAlso Not _tradingDate.Value.Equals(value)) Then
					_tradingDate = value
					_items = Nothing
					OnPropertyChanged("TradingDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Every numeric setter follows the TradingDate pattern. It assigns only on a real change,
		''' clears _items so Items is rebuilt from current values, and then notifies. Double.Equals
		''' treats NaN as equal to NaN, so writing NaN over NaN raises nothing.
		''' </summary>
		Public Overridable Property CompSales() As System.Nullable(Of Double)
			Get
				Return _compSales
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _compSales.HasValue AndAlso value.HasValue) OrElse (_compSales.HasValue AndAlso Not _compSales.Value.Equals(value)) Then
					_compSales = value
					_items = Nothing
					OnPropertyChanged("CompSales")
				End If
			End Set
		End Property

		Public Overridable Property NonCompSales() As System.Nullable(Of Double)
			Get
				Return _nonCompSales
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _nonCompSales.HasValue AndAlso value.HasValue) OrElse (_nonCompSales.HasValue AndAlso Not _nonCompSales.Value.Equals(value)) Then
					_nonCompSales = value
					_items = Nothing
					OnPropertyChanged("NonCompSales")
				End If
			End Set
		End Property

		Public Overridable Property CompSalesLY() As System.Nullable(Of Double)
			Get
				Return _compSalesLY
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _compSalesLY.HasValue AndAlso value.HasValue) OrElse (_compSalesLY.HasValue AndAlso Not _compSalesLY.Value.Equals(value)) Then
					_compSalesLY = value
					_items = Nothing
					OnPropertyChanged("CompSalesLY")
				End If
			End Set
		End Property

		Public Overridable Property CompTrans() As System.Nullable(Of Double)
			Get
				Return _compTrans
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _compTrans.HasValue AndAlso value.HasValue) OrElse (_compTrans.HasValue AndAlso Not _compTrans.Value.Equals(value)) Then
					_compTrans = value
					_items = Nothing
					OnPropertyChanged("CompTrans")
				End If
			End Set
		End Property

		Public Overridable Property NonCompTrans() As System.Nullable(Of Double)
			Get
				Return _nonCompTrans
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _nonCompTrans.HasValue AndAlso value.HasValue) OrElse (_nonCompTrans.HasValue AndAlso Not _nonCompTrans.Value.Equals(value)) Then
					_nonCompTrans = value
					_items = Nothing
					OnPropertyChanged("NonCompTrans")
				End If
			End Set
		End Property

		Public Overridable Property CompTransLY() As System.Nullable(Of Double)
			Get
				Return _compTransLY
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _compTransLY.HasValue AndAlso value.HasValue) OrElse (_compTransLY.HasValue AndAlso Not _compTransLY.Value.Equals(value)) Then
					_compTransLY = value
					_items = Nothing
					OnPropertyChanged("CompTransLY")
				End If
			End Set
		End Property

		Public Overridable Property CompDays() As System.Nullable(Of Double)
			Get
				Return _compDays
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _compDays.HasValue AndAlso value.HasValue) OrElse (_compDays.HasValue AndAlso Not _compDays.Value.Equals(value)) Then
					_compDays = value
					_items = Nothing
					OnPropertyChanged("CompDays")
				End If
			End Set
		End Property

		Public Overridable Property NonCompDays() As System.Nullable(Of Double)
			Get
				Return _nonCompDays
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _nonCompDays.HasValue AndAlso value.HasValue) OrElse (_nonCompDays.HasValue AndAlso Not _nonCompDays.Value.Equals(value)) Then
					_nonCompDays = value
					_items = Nothing
					OnPropertyChanged("NonCompDays")
				End If
			End Set
		End Property

		Public Overridable Property TotalSales() As System.Nullable(Of Double)
			Get
				Return _totalSales
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _totalSales.HasValue AndAlso value.HasValue) OrElse (_totalSales.HasValue AndAlso Not _totalSales.Value.Equals(value)) Then
					_totalSales = value
					_items = Nothing
					OnPropertyChanged("TotalSales")
				End If
			End Set
		End Property

		Public Overridable Property TotalTrans() As System.Nullable(Of Double)
			Get
				Return _totalTrans
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _totalTrans.HasValue AndAlso value.HasValue) OrElse (_totalTrans.HasValue AndAlso Not _totalTrans.Value.Equals(value)) Then
					_totalTrans = value
					_items = Nothing
					OnPropertyChanged("TotalTrans")
				End If
			End Set
		End Property

		Public Overridable Property TotalDays() As System.Nullable(Of Double)
			Get
				Return _totalDays
			End Get
			Set (ByVal value As System.Nullable(Of Double))
				If (Not _totalDays.HasValue AndAlso value.HasValue) OrElse (_totalDays.HasValue AndAlso Not _totalDays.Value.Equals(value)) Then
					_totalDays = value
					_items = Nothing
					OnPropertyChanged("TotalDays")
				End If
			End Set
		End Property

#End Region

#Region "Constructors"

		Public Sub New()
		End Sub

		''' <summary>
		''' Assigns the fields straight from the arguments, so no validation runs, no change
		''' notification is raised, and _items stays Nothing until Items is first read.
		''' </summary>
		Public Sub New(ByVal periodNo As String, ByVal tradingDate As System.Nullable(Of DateTime), ByVal compSales As System.Nullable(Of Double), ByVal nonCompSales As System.Nullable(Of Double), ByVal compSalesLY As System.Nullable(Of Double), ByVal compTrans As System.Nullable(Of Double), ByVal nonCompTrans As System.Nullable(Of Double), ByVal compTransLY As System.Nullable(Of Double), ByVal compDays As System.Nullable(Of Double), ByVal nonCompDays As System.Nullable(Of Double), ByVal totalSales As System.Nullable(Of Double), ByVal totalTrans As System.Nullable(Of Double), ByVal totalDays As System.Nullable(Of Double))
			_periodNo = periodNo
			_tradingDate = tradingDate
			_compSales = compSales
			_nonCompSales = nonCompSales
			_compSalesLY = compSalesLY
			_compTrans = compTrans
			_nonCompTrans = nonCompTrans
			_compTransLY = compTransLY
			_compDays = compDays
			_nonCompDays = nonCompDays
			_totalSales = totalSales
			_totalTrans = totalTrans
			_totalDays = totalDays
		End Sub

		''' <summary>
		''' Each column is read with a Nothing fallback, so PeriodNo can be Nothing here. This
		''' differs from the dictionary constructor, which falls back to String.Empty.
		''' DayOrWeekCategory and the PeriodNo setter both accept either value.
		''' </summary>
		Public Sub New(ByVal row As DataRow)
			_periodNo = DataHelper.TryGetValueFromRow(Of String)(row, "PeriodNo", Nothing)
			_tradingDate = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of DateTime))(row, "TradingDate", Nothing)
			_compSales = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "CompSales", Nothing)
			_nonCompSales = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "NonCompSales", Nothing)
			_compSalesLY = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "CompSalesLY", Nothing)
			_compTrans = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "CompTrans", Nothing)
			_nonCompTrans = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "NonCompTrans", Nothing)
			_compTransLY = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "CompTransLY", Nothing)
			_compDays = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "CompDays", Nothing)
			_nonCompDays = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "NonCompDays", Nothing)
			_totalSales = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "TotalSales", Nothing)
			_totalTrans = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "TotalTrans", Nothing)
			_totalDays = DataHelper.TryGetValueFromRow(Of Global.System.Nullable(Of Double))(row, "TotalDays", Nothing)
		End Sub

		''' <summary>
		''' Same thirteen keys as the DataRow constructor, with an empty-string rather than Nothing
		''' fallback for PeriodNo.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)
			_periodNo = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PeriodNo", String.Empty)
			_tradingDate = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of DateTime))(dictionary, "TradingDate", Nothing)
			_compSales = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "CompSales", Nothing)
			_nonCompSales = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "NonCompSales", Nothing)
			_compSalesLY = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "CompSalesLY", Nothing)
			_compTrans = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "CompTrans", Nothing)
			_nonCompTrans = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "NonCompTrans", Nothing)
			_compTransLY = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "CompTransLY", Nothing)
			_compDays = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "CompDays", Nothing)
			_nonCompDays = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "NonCompDays", Nothing)
			_totalSales = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "TotalSales", Nothing)
			_totalTrans = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "TotalTrans", Nothing)
			_totalDays = DataHelper.TryGetValueFromDictionary(Of Global.System.Nullable(Of Double))(dictionary, "TotalDays", Nothing)
		End Sub

#End Region

		''' <summary>
		''' Cache behind Items. Every property setter sets it back to Nothing, so it never outlives
		''' a change made through a setter.
		''' </summary>
		Private _items As Dictionary(Of String, Object)

		''' <summary>
		''' Built once on first read and cached, so it holds the field values from that moment. A
		''' property change discards it.
		''' </summary>
		<Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
			Get
				' The keys are added in the same order that PropertyInformation lists the
				' properties. Adding a field means updating the fields, the constructors, this
				' list and PropertyInformation together.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)()
					_items.Add("PeriodNo", _periodNo)
					_items.Add("TradingDate", _tradingDate)
					_items.Add("CompSales", _compSales)
					_items.Add("NonCompSales", _nonCompSales)
					_items.Add("CompSalesLY", _compSalesLY)
					_items.Add("CompTrans", _compTrans)
					_items.Add("NonCompTrans", _nonCompTrans)
					_items.Add("CompTransLY", _compTransLY)
					_items.Add("CompDays", _compDays)
					_items.Add("NonCompDays", _nonCompDays)
					_items.Add("TotalSales", _totalSales)
					_items.Add("TotalTrans", _totalTrans)
					_items.Add("TotalDays", _totalDays)
				End If
				Return _items
			End Get
		End Property

#Region "Static Properties"

		''' <summary>
		''' Shared across all callers and created on the first read of Empty, not when the type
		''' loads.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ComparableStoreAnalysis

		''' <summary>
		''' Returns the same instance every time. Its setters are public, so a change made through
		''' one reference is seen by every later reader of Empty.
		''' </summary>
		Public Shared ReadOnly Property Empty() As ComparableStoreAnalysis
			Get
				If _empty Is Nothing Then
					_empty = New ComparableStoreAnalysis
					With _empty
						' Gives PeriodNo an empty string instead of Nothing, which raises one
						' PropertyChanged. The remaining assignments leave already-empty nullables
						' unchanged, so they raise nothing.
						.PeriodNo = String.Empty
						.TradingDate = Nothing
						.CompSales = Nothing
						.NonCompSales = Nothing
						.CompSalesLY = Nothing
						.CompTrans = Nothing
						.NonCompTrans = Nothing
						.CompTransLY = Nothing
						.CompDays = Nothing
						.NonCompDays = Nothing
						.TotalSales = Nothing
						.TotalTrans = Nothing
						.TotalDays = Nothing
					End With
				End If
				Return _empty
			End Get
		End Property

#End Region

#Region "Property Information"

		''' <summary>
		''' Builds a new collection on each call, in the same order as the Items keys.
		''' Type.GetProperty returns Nothing for a name that no longer exists, so renaming a
		''' property without updating its string here adds a Nothing entry.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim result As PropertyInfoCollection = New PropertyInfoCollection
			Dim classType As Type = GetType(ComparableStoreAnalysis)
			result.Add(classType.GetProperty("PeriodNo"))
			result.Add(classType.GetProperty("TradingDate"))
			result.Add(classType.GetProperty("CompSales"))
			result.Add(classType.GetProperty("NonCompSales"))
			result.Add(classType.GetProperty("CompSalesLY"))
			result.Add(classType.GetProperty("CompTrans"))
			result.Add(classType.GetProperty("NonCompTrans"))
			result.Add(classType.GetProperty("CompTransLY"))
			result.Add(classType.GetProperty("CompDays"))
			result.Add(classType.GetProperty("NonCompDays"))
			result.Add(classType.GetProperty("TotalSales"))
			result.Add(classType.GetProperty("TotalTrans"))
			result.Add(classType.GetProperty("TotalDays"))
			Return result
		End Function

		''' <summary>
		''' Returns the same thirteen properties as PropertyInformation, as a fresh collection built
		''' by that method.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

	End Class
End Namespace
