' Holds one line of an achieved-margin report: five text keys (Country, State, Area, Entity,
' ReportLevel) and twenty-four Decimal sales and margin figures, one plain set of twelve and one
' _LikeTotal set of twelve. A line is built in one of four ways: empty, from explicit values, from
' a DataRow, or from an IDictionary. Each constructor fills the backing fields directly, without
' raising change events. After that, every property setter compares the old and new value, and
' only on a change stores it, discards the cached Items map and calls the inherited
' OnPropertyChanged. Items lazily rebuilds a name-to-value map from the fields, and
' PropertyInformation returns reflection data for the same 29 properties in the same order.
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports RENVATEC.Utilities


Namespace Sales

	''' <summary>
	''' Serializable lets .NET formatter-based serialization copy the instance fields. The Shared
	''' _empty field belongs to the type, not to an instance, so it is not written with a line.
	''' </summary>
	<Serializable()> _
	Public Class AchievedMarginReportLine
		Inherits EntityBase

		''' <summary>
		''' DebuggerBrowsable Never hides each backing field from the debugger's variable windows,
		''' so a line shows there through its public properties, which return the same values.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _country As String

		''' <summary>
		''' _state, like the other four text fields, starts as Nothing in the parameterless and
		''' DataRow constructors. The dictionary constructor passes String.Empty as its third
		''' argument instead.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _state As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _area As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entity As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _reportLevel As String

		''' <summary>
		''' _sales and the other 23 Decimal fields start at 0D, so a line from the parameterless
		''' constructor reports zero for every amount.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _sales As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _margin As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesLastYear As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginLastYear As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesMonthToDate As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginMonthToDate As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesMonthToDateLastYear As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginMonthToDateLastYear As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesYearToDate As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginYearToDate As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesYearToDateLastYear As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginYearToDateLastYear As Decimal = 0D

		''' <summary>
		''' The _LikeTotal fields mirror the twelve plain figures one for one: sales and margin for
		''' the same six periods. Nothing in this class derives one set from the other, so each
		''' value must be supplied.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _sales_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _margin_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesLastYear_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginLastYear_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesMonthToDate_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginMonthToDate_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesMonthToDateLastYear_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginMonthToDateLastYear_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesYearToDate_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginYearToDate_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _salesYearToDateLastYear_LikeTotal As Decimal = 0D

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _marginYearToDateLastYear_LikeTotal As Decimal = 0D

		''' <summary>
		''' Shared by the whole type and filled on the first read of Empty; it stays Nothing until
		''' then.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As AchievedMarginReportLine

		''' <summary>
		''' Caches the map built by Items; Nothing means the map is stale or not yet built. It has
		''' no DebuggerBrowsable attribute, so it does appear in the debugger.
		''' </summary>
		Private _items As Dictionary(Of String, Object)

		Public Overridable Property Country() As String
			Get
				Return Me._country
			End Get
			Set(ByVal value As String)
				' The test is true in three cases: old is Nothing and new is set; both are set and
				' String.Equals fails; or new is Nothing and old is set. The first clause also
				' keeps _country.Equals from running on Nothing, because OrElse stops as soon as
				' it is true. String.Equals here is ordinal and case-sensitive, so changing "us"
				' to "US" counts as a change, while Nothing to Nothing does not.
				If (Me._country Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not Me._country.Equals(value) OrElse value Is Nothing AndAlso Not Me._country Is Nothing) Then
					Me._country = value
					' Notifications are raised only for real changes. Setting the same text twice
					' raises one event, not two.
					' Clearing the cache here makes the next read of Items rebuild from the new
					' field values.
					Me._items = Nothing
					' Raised after the field and cache are updated, so a handler that reads
					' Country or Items already sees the new value.
					Me.OnPropertyChanged("Country")
				End If
			End Set
		End Property

		''' <summary>
		''' State uses the same change test as Country. Replacing Nothing with String.Empty counts
		''' as a change and raises an event, which happens for every text property while Empty is
		''' built.
		''' </summary>
		Public Overridable Property State() As String
			Get
				Return Me._state
			End Get
			Set(ByVal value As String)
				If (Me._state Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not Me._state.Equals(value) OrElse value Is Nothing AndAlso Not Me._state Is Nothing) Then
					Me._state = value
					' Items copies the State string reference into its map when it builds it;
					' without this reset the map would keep returning the old text.
					Me._items = Nothing
					Me.OnPropertyChanged("State")
				End If
			End Set
		End Property

		''' <summary>
		''' Area follows the same pattern. No check ties it to Country or State, so any combination
		''' of the three can be stored.
		''' </summary>
		Public Overridable Property Area() As String
			Get
				Return Me._area
			End Get
			Set(ByVal value As String)
				If (Me._area Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not Me._area.Equals(value) OrElse value Is Nothing AndAlso Not Me._area Is Nothing) Then
					Me._area = value
					Me._items = Nothing
					Me.OnPropertyChanged("Area")
				End If
			End Set
		End Property

		''' <summary>
		''' Entity can be set back to Nothing after holding text; the third clause of the test
		''' catches that case and raises the event.
		''' </summary>
		Public Overridable Property Entity() As String
			Get
				Return Me._entity
			End Get
			Set(ByVal value As String)
				If (Me._entity Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not Me._entity.Equals(value) OrElse value Is Nothing AndAlso Not Me._entity Is Nothing) Then
					Me._entity = value
					Me._items = Nothing
					Me.OnPropertyChanged("Entity")
				End If
			End Set
		End Property

		''' <summary>
		''' ReportLevel is stored as free text; the class does not restrict it to any set of values.
		''' </summary>
		Public Overridable Property ReportLevel() As String
			Get
				Return Me._reportLevel
			End Get
			Set(ByVal value As String)
				If (Me._reportLevel Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not Me._reportLevel.Equals(value) OrElse value Is Nothing AndAlso Not Me._reportLevel Is Nothing) Then
					Me._reportLevel = value
					Me._items = Nothing
					Me.OnPropertyChanged("ReportLevel")
				End If
			End Set
		End Property

		''' <summary>
		''' Sales and every Decimal property after it use the same change test, cache reset and
		''' event order as the text properties.
		''' </summary>
		Public Overridable Property Sales() As Decimal
			Get
				Return Me._sales
			End Get
			Set(ByVal value As Decimal)
				' A Decimal boxed by CObj is never Nothing, so the first and third clauses are
				' always false and the test comes down to Not _sales.Equals(value). Decimal.Equals
				' compares numeric value, so if _sales holds 1.0, setting 1.00 raises no event and
				' the stored scale stays 1.0.
				If ((CObj(Me._sales) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._sales.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._sales) Is Nothing) Then
					Me._sales = value
					Me._items = Nothing
					' The event name is a literal string, so renaming the property without
					' updating this text would leave listeners watching "Sales" without notice of
					' changes.
					Me.OnPropertyChanged("Sales")
				End If
			End Set
		End Property

		''' <summary>
		''' Margin is stored as given. The class neither computes it from Sales nor checks it
		''' against Sales, so a negative margin, or one larger than sales, is kept unchanged.
		''' </summary>
		Public Overridable Property Margin() As Decimal
			Get
				Return Me._margin
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._margin) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._margin.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._margin) Is Nothing) Then
					Me._margin = value
					Me._items = Nothing
					Me.OnPropertyChanged("Margin")
				End If
			End Set
		End Property

		''' <summary>
		''' SalesLastYear is an independent stored figure; no comparison with Sales is made here.
		''' </summary>
		Public Overridable Property SalesLastYear() As Decimal
			Get
				Return Me._salesLastYear
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesLastYear) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesLastYear.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesLastYear) Is Nothing) Then
					Me._salesLastYear = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesLastYear")
				End If
			End Set
		End Property

		''' <summary>
		''' Like every Decimal setter, writing the amount already held returns without touching
		''' _items, so the cached map survives repeated writes of unchanged values.
		''' </summary>
		Public Overridable Property MarginLastYear() As Decimal
			Get
				Return Me._marginLastYear
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginLastYear) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginLastYear.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginLastYear) Is Nothing) Then
					Me._marginLastYear = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginLastYear")
				End If
			End Set
		End Property

		''' <summary>
		''' The month-to-date, year-to-date and last-year figures are all plain stored values. The
		''' class computes no period totals, so callers must set each one.
		''' </summary>
		Public Overridable Property SalesMonthToDate() As Decimal
			Get
				Return Me._salesMonthToDate
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesMonthToDate) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesMonthToDate.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesMonthToDate) Is Nothing) Then
					Me._salesMonthToDate = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' MarginMonthToDate pairs with SalesMonthToDate only by name and position in Items;
		''' neither setter updates the other.
		''' </summary>
		Public Overridable Property MarginMonthToDate() As Decimal
			Get
				Return Me._marginMonthToDate
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginMonthToDate) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginMonthToDate.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginMonthToDate) Is Nothing) Then
					Me._marginMonthToDate = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Setting this figure raises only its own event. Listeners interested in a whole period
		''' must watch each of its properties.
		''' </summary>
		Public Overridable Property SalesMonthToDateLastYear() As Decimal
			Get
				Return Me._salesMonthToDateLastYear
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesMonthToDateLastYear) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesMonthToDateLastYear.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesMonthToDateLastYear) Is Nothing) Then
					Me._salesMonthToDateLastYear = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesMonthToDateLastYear")
				End If
			End Set
		End Property

		Public Overridable Property MarginMonthToDateLastYear() As Decimal
			Get
				Return Me._marginMonthToDateLastYear
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginMonthToDateLastYear) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginMonthToDateLastYear.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginMonthToDateLastYear) Is Nothing) Then
					Me._marginMonthToDateLastYear = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginMonthToDateLastYear")
				End If
			End Set
		End Property

		''' <summary>
		''' Year-to-date figures are not checked against the month-to-date ones, so a year-to-date
		''' amount smaller than the month-to-date amount is accepted.
		''' </summary>
		Public Overridable Property SalesYearToDate() As Decimal
			Get
				Return Me._salesYearToDate
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesYearToDate) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesYearToDate.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesYearToDate) Is Nothing) Then
					Me._salesYearToDate = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesYearToDate")
				End If
			End Set
		End Property

		Public Overridable Property MarginYearToDate() As Decimal
			Get
				Return Me._marginYearToDate
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginYearToDate) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginYearToDate.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginYearToDate) Is Nothing) Then
					Me._marginYearToDate = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginYearToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Zero is a valid stored value, not a marker for missing data. A line built from a source
		''' lacking this field reads the same as one holding a real 0.
		''' </summary>
		Public Overridable Property SalesYearToDateLastYear() As Decimal
			Get
				Return Me._salesYearToDateLastYear
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesYearToDateLastYear) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesYearToDateLastYear.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesYearToDateLastYear) Is Nothing) Then
					Me._salesYearToDateLastYear = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesYearToDateLastYear")
				End If
			End Set
		End Property

		Public Overridable Property MarginYearToDateLastYear() As Decimal
			Get
				Return Me._marginYearToDateLastYear
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginYearToDateLastYear) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginYearToDateLastYear.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginYearToDateLastYear) Is Nothing) Then
					Me._marginYearToDateLastYear = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginYearToDateLastYear")
				End If
			End Set
		End Property

		''' <summary>
		''' Sales_LikeTotal and the other _LikeTotal properties are stored beside the matching plain
		''' properties, not summed from them; setting Sales leaves Sales_LikeTotal unchanged.
		''' </summary>
		Public Overridable Property Sales_LikeTotal() As Decimal
			Get
				Return Me._sales_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._sales_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._sales_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._sales_LikeTotal) Is Nothing) Then
					Me._sales_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("Sales_LikeTotal")
				End If
			End Set
		End Property

		Public Overridable Property Margin_LikeTotal() As Decimal
			Get
				Return Me._margin_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._margin_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._margin_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._margin_LikeTotal) Is Nothing) Then
					Me._margin_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("Margin_LikeTotal")
				End If
			End Set
		End Property

		''' <summary>
		''' Each _LikeTotal setter resets the same shared cache as the plain setters, so a change to
		''' any one of the 29 properties rebuilds the whole Items map on its next read.
		''' </summary>
		Public Overridable Property SalesLastYear_LikeTotal() As Decimal
			Get
				Return Me._salesLastYear_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesLastYear_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesLastYear_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesLastYear_LikeTotal) Is Nothing) Then
					Me._salesLastYear_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesLastYear_LikeTotal")
				End If
			End Set
		End Property

		Public Overridable Property MarginLastYear_LikeTotal() As Decimal
			Get
				Return Me._marginLastYear_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginLastYear_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginLastYear_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginLastYear_LikeTotal) Is Nothing) Then
					Me._marginLastYear_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginLastYear_LikeTotal")
				End If
			End Set
		End Property

		''' <summary>
		''' The event name carries the _LikeTotal suffix, matching the property name exactly, as
		''' listeners and the reflection lookups in PropertyInformation expect.
		''' </summary>
		Public Overridable Property SalesMonthToDate_LikeTotal() As Decimal
			Get
				Return Me._salesMonthToDate_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesMonthToDate_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesMonthToDate_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesMonthToDate_LikeTotal) Is Nothing) Then
					Me._salesMonthToDate_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesMonthToDate_LikeTotal")
				End If
			End Set
		End Property

		Public Overridable Property MarginMonthToDate_LikeTotal() As Decimal
			Get
				Return Me._marginMonthToDate_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginMonthToDate_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginMonthToDate_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginMonthToDate_LikeTotal) Is Nothing) Then
					Me._marginMonthToDate_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginMonthToDate_LikeTotal")
				End If
			End Set
		End Property

		Public Overridable Property SalesMonthToDateLastYear_LikeTotal() As Decimal
			Get
				Return Me._salesMonthToDateLastYear_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesMonthToDateLastYear_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesMonthToDateLastYear_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesMonthToDateLastYear_LikeTotal) Is Nothing) Then
					Me._salesMonthToDateLastYear_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesMonthToDateLastYear_LikeTotal")
				End If
			End Set
		End Property

		Public Overridable Property MarginMonthToDateLastYear_LikeTotal() As Decimal
			Get
				Return Me._marginMonthToDateLastYear_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginMonthToDateLastYear_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginMonthToDateLastYear_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginMonthToDateLastYear_LikeTotal) Is Nothing) Then
					Me._marginMonthToDateLastYear_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginMonthToDateLastYear_LikeTotal")
				End If
			End Set
		End Property

		''' <summary>
		''' Like the plain year-to-date figures, this value is kept separate from its month-to-date
		''' counterpart with no consistency check.
		''' </summary>
		Public Overridable Property SalesYearToDate_LikeTotal() As Decimal
			Get
				Return Me._salesYearToDate_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesYearToDate_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesYearToDate_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesYearToDate_LikeTotal) Is Nothing) Then
					Me._salesYearToDate_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesYearToDate_LikeTotal")
				End If
			End Set
		End Property

		Public Overridable Property MarginYearToDate_LikeTotal() As Decimal
			Get
				Return Me._marginYearToDate_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginYearToDate_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginYearToDate_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginYearToDate_LikeTotal) Is Nothing) Then
					Me._marginYearToDate_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginYearToDate_LikeTotal")
				End If
			End Set
		End Property

		Public Overridable Property SalesYearToDateLastYear_LikeTotal() As Decimal
			Get
				Return Me._salesYearToDateLastYear_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._salesYearToDateLastYear_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._salesYearToDateLastYear_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._salesYearToDateLastYear_LikeTotal) Is Nothing) Then
					Me._salesYearToDateLastYear_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("SalesYearToDateLastYear_LikeTotal")
				End If
			End Set
		End Property

		''' <summary>
		''' This is the last of the 29 properties. A new property needs matching hand-written edits
		''' in each constructor, in Items, in Empty and in PropertyInformation.
		''' </summary>
		Public Overridable Property MarginYearToDateLastYear_LikeTotal() As Decimal
			Get
				Return Me._marginYearToDateLastYear_LikeTotal
			End Get
			Set(ByVal value As Decimal)
				If ((CObj(Me._marginYearToDateLastYear_LikeTotal) Is Nothing) AndAlso (Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing) AndAlso Not Me._marginYearToDateLastYear_LikeTotal.Equals(value) OrElse (CObj(value) Is Nothing) AndAlso Not CObj(Me._marginYearToDateLastYear_LikeTotal) Is Nothing) Then
					Me._marginYearToDateLastYear_LikeTotal = value
					Me._items = Nothing
					Me.OnPropertyChanged("MarginYearToDateLastYear_LikeTotal")
				End If
			End Set
		End Property

		''' <summary>
		''' Leaves the text fields as Nothing, all amounts at 0 and Items unbuilt. No setter runs,
		''' so no change event is raised.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Takes all 29 values in field order and writes the fields directly, bypassing the
		''' setters, so no PropertyChanged is raised and no change test runs. Nothing is accepted
		''' for any text argument. Arguments are positional, so swapping two Decimal arguments still
		''' compiles and stores them in the wrong fields.
		''' </summary>
		Public Sub New(ByVal country As String, ByVal state As String, ByVal area As String, ByVal entity As String, ByVal reportLevel As String, ByVal sales As Decimal, ByVal margin As Decimal, ByVal salesLastYear As Decimal, ByVal marginLastYear As Decimal, ByVal salesMonthToDate As Decimal, ByVal marginMonthToDate As Decimal, ByVal salesMonthToDateLastYear As Decimal, ByVal marginMonthToDateLastYear As Decimal, ByVal salesYearToDate As Decimal, ByVal marginYearToDate As Decimal, ByVal salesYearToDateLastYear As Decimal, ByVal marginYearToDateLastYear As Decimal, ByVal sales_LikeTotal As Decimal, ByVal margin_LikeTotal As Decimal, ByVal salesLastYear_LikeTotal As Decimal, ByVal marginLastYear_LikeTotal As Decimal, ByVal salesMonthToDate_LikeTotal As Decimal, ByVal marginMonthToDate_LikeTotal As Decimal, ByVal salesMonthToDateLastYear_LikeTotal As Decimal, ByVal marginMonthToDateLastYear_LikeTotal As Decimal, ByVal salesYearToDate_LikeTotal As Decimal, ByVal marginYearToDate_LikeTotal As Decimal, ByVal salesYearToDateLastYear_LikeTotal As Decimal, ByVal marginYearToDateLastYear_LikeTotal As Decimal)
			MyBase.New()
			Me._country = country
			Me._state = state
			Me._area = area
			Me._entity = entity
			Me._reportLevel = reportLevel
			Me._sales = sales
			Me._margin = margin
			Me._salesLastYear = salesLastYear
			Me._marginLastYear = marginLastYear
			Me._salesMonthToDate = salesMonthToDate
			Me._marginMonthToDate = marginMonthToDate
			Me._salesMonthToDateLastYear = salesMonthToDateLastYear
			Me._marginMonthToDateLastYear = marginMonthToDateLastYear
			Me._salesYearToDate = salesYearToDate
			Me._marginYearToDate = marginYearToDate
			Me._salesYearToDateLastYear = salesYearToDateLastYear
			Me._marginYearToDateLastYear = marginYearToDateLastYear
			Me._sales_LikeTotal = sales_LikeTotal
			Me._margin_LikeTotal = margin_LikeTotal
			Me._salesLastYear_LikeTotal = salesLastYear_LikeTotal
			Me._marginLastYear_LikeTotal = marginLastYear_LikeTotal
			Me._salesMonthToDate_LikeTotal = salesMonthToDate_LikeTotal
			Me._marginMonthToDate_LikeTotal = marginMonthToDate_LikeTotal
			Me._salesMonthToDateLastYear_LikeTotal = salesMonthToDateLastYear_LikeTotal
			Me._marginMonthToDateLastYear_LikeTotal = marginMonthToDateLastYear_LikeTotal
			Me._salesYearToDate_LikeTotal = salesYearToDate_LikeTotal
			Me._marginYearToDate_LikeTotal = marginYearToDate_LikeTotal
			Me._salesYearToDateLastYear_LikeTotal = salesYearToDateLastYear_LikeTotal
			Me._marginYearToDateLastYear_LikeTotal = marginYearToDateLastYear_LikeTotal
		End Sub

		''' <summary>
		''' Reads each field from the column whose name equals its property name. It passes Nothing
		''' as the third argument for text columns and 0 for amounts, and writes the fields
		''' directly, so no events are raised.
		''' </summary>
		Public Sub New(ByVal row As DataRow)
			MyBase.New()
			Me._country = DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
			Me._state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
			Me._area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
			Me._entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
			Me._reportLevel = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
			Me._sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", 0)
			Me._margin = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Margin", 0)
			Me._salesLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesLastYear", 0)
			Me._marginLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginLastYear", 0)
			Me._salesMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDate", 0)
			Me._marginMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginMonthToDate", 0)
			Me._salesMonthToDateLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDateLastYear", 0)
			Me._marginMonthToDateLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginMonthToDateLastYear", 0)
			Me._salesYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDate", 0)
			Me._marginYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginYearToDate", 0)
			Me._salesYearToDateLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDateLastYear", 0)
			Me._marginYearToDateLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginYearToDateLastYear", 0)
			' The _LikeTotal columns are read by the same suffixed names the properties and Items
			' use, so the query feeding this row must return columns with exactly these names.
			Me._sales_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales_LikeTotal", 0)
			Me._margin_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Margin_LikeTotal", 0)
			Me._salesLastYear_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesLastYear_LikeTotal", 0)
			Me._marginLastYear_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginLastYear_LikeTotal", 0)
			Me._salesMonthToDate_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDate_LikeTotal", 0)
			Me._marginMonthToDate_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginMonthToDate_LikeTotal", 0)
			Me._salesMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDateLastYear_LikeTotal", 0)
			Me._marginMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginMonthToDateLastYear_LikeTotal", 0)
			Me._salesYearToDate_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDate_LikeTotal", 0)
			Me._marginYearToDate_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginYearToDate_LikeTotal", 0)
			Me._salesYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDateLastYear_LikeTotal", 0)
			Me._marginYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "MarginYearToDateLastYear_LikeTotal", 0)
		End Sub

		''' <summary>
		''' Uses the same name-based mapping as the DataRow constructor, but text fields get
		''' String.Empty as their third argument instead of Nothing. A line built this way can
		''' therefore differ from a row-built one in whether Country Is Nothing. The Items map of
		''' another line can be passed here, because Dictionary(Of String, Object) implements
		''' IDictionary and its keys match the names read below.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)
			MyBase.New()
			Me._country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
			Me._state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
			Me._area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
			Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
			Me._reportLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
			Me._sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", 0)
			Me._margin = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Margin", 0)
			Me._salesLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLastYear", 0)
			Me._marginLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginLastYear", 0)
			Me._salesMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDate", 0)
			Me._marginMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginMonthToDate", 0)
			Me._salesMonthToDateLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDateLastYear", 0)
			Me._marginMonthToDateLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginMonthToDateLastYear", 0)
			Me._salesYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDate", 0)
			Me._marginYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginYearToDate", 0)
			Me._salesYearToDateLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDateLastYear", 0)
			Me._marginYearToDateLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginYearToDateLastYear", 0)
			Me._sales_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_LikeTotal", 0)
			Me._margin_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Margin_LikeTotal", 0)
			Me._salesLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLastYear_LikeTotal", 0)
			Me._marginLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginLastYear_LikeTotal", 0)
			Me._salesMonthToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDate_LikeTotal", 0)
			Me._marginMonthToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginMonthToDate_LikeTotal", 0)
			Me._salesMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDateLastYear_LikeTotal", 0)
			Me._marginMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginMonthToDateLastYear_LikeTotal", 0)
			Me._salesYearToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDate_LikeTotal", 0)
			Me._marginYearToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginYearToDate_LikeTotal", 0)
			Me._salesYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDateLastYear_LikeTotal", 0)
			Me._marginYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MarginYearToDateLastYear_LikeTotal", 0)
		End Sub

		''' <summary>
		''' XmlIgnore keeps XmlSerializer from processing Items; the same values reach XML through
		''' the public read-write properties.
		''' </summary>
		<System.Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' The map is built once and returned as the same object on each read until a
				' setter sets _items to Nothing. The Decimal values are boxed as they are added,
				' so the map holds copies taken at build time; this is why every setter must drop
				' the cache. Code that edits the returned map changes only the cache, not the
				' fields.
				If (Me._items Is Nothing) Then
					Me._items = New Dictionary(Of String, Object)()
					' Keys equal the property names. Dictionary.Add throws ArgumentException on a
					' repeated key, so each name may appear only once. Text entries may be Nothing
					' for a line built by the parameterless or DataRow constructor.
					Me._items.Add("Country", Me._country)
					Me._items.Add("State", Me._state)
					Me._items.Add("Area", Me._area)
					Me._items.Add("Entity", Me._entity)
					Me._items.Add("ReportLevel", Me._reportLevel)
					Me._items.Add("Sales", Me._sales)
					Me._items.Add("Margin", Me._margin)
					Me._items.Add("SalesLastYear", Me._salesLastYear)
					Me._items.Add("MarginLastYear", Me._marginLastYear)
					Me._items.Add("SalesMonthToDate", Me._salesMonthToDate)
					Me._items.Add("MarginMonthToDate", Me._marginMonthToDate)
					Me._items.Add("SalesMonthToDateLastYear", Me._salesMonthToDateLastYear)
					Me._items.Add("MarginMonthToDateLastYear", Me._marginMonthToDateLastYear)
					Me._items.Add("SalesYearToDate", Me._salesYearToDate)
					Me._items.Add("MarginYearToDate", Me._marginYearToDate)
					Me._items.Add("SalesYearToDateLastYear", Me._salesYearToDateLastYear)
					Me._items.Add("MarginYearToDateLastYear", Me._marginYearToDateLastYear)
					' The _LikeTotal entries follow the twelve plain ones in the same period
					' order, for 29 entries in all, in the same order as PropertyInformation.
					Me._items.Add("Sales_LikeTotal", Me._sales_LikeTotal)
					Me._items.Add("Margin_LikeTotal", Me._margin_LikeTotal)
					Me._items.Add("SalesLastYear_LikeTotal", Me._salesLastYear_LikeTotal)
					Me._items.Add("MarginLastYear_LikeTotal", Me._marginLastYear_LikeTotal)
					Me._items.Add("SalesMonthToDate_LikeTotal", Me._salesMonthToDate_LikeTotal)
					Me._items.Add("MarginMonthToDate_LikeTotal", Me._marginMonthToDate_LikeTotal)
					Me._items.Add("SalesMonthToDateLastYear_LikeTotal", Me._salesMonthToDateLastYear_LikeTotal)
					Me._items.Add("MarginMonthToDateLastYear_LikeTotal", Me._marginMonthToDateLastYear_LikeTotal)
					Me._items.Add("SalesYearToDate_LikeTotal", Me._salesYearToDate_LikeTotal)
					Me._items.Add("MarginYearToDate_LikeTotal", Me._marginYearToDate_LikeTotal)
					Me._items.Add("SalesYearToDateLastYear_LikeTotal", Me._salesYearToDateLastYear_LikeTotal)
					Me._items.Add("MarginYearToDateLastYear_LikeTotal", Me._marginYearToDateLastYear_LikeTotal)
				End If
				Return Me._items
			End Get
		End Property


		''' <summary>
		''' Returns one shared all-blank line, created on the first call and reused afterwards.
		''' Every caller gets the same object, so a value set through it is seen by every later
		''' reader of Empty.
		''' </summary>
		Public Shared ReadOnly Property Empty() As AchievedMarginReportLine
			Get
				If (_empty Is Nothing) Then
					' The line is filled through its setters, not the field constructor. Each text
					' setter replaces Nothing with String.Empty and raises PropertyChanged. Each
					' Decimal setter finds 0 equal to the 0D default and raises nothing.
					Dim emptyInstance As New AchievedMarginReportLine()
					With emptyInstance
						.Country = String.Empty
						.State = String.Empty
						.Area = String.Empty
						.Entity = String.Empty
						.ReportLevel = String.Empty
						' These zero assignments change nothing, since the fields already start at
						' 0D; they keep the list complete for all 29 properties.
						.Sales = 0
						.Margin = 0
						.SalesLastYear = 0
						.MarginLastYear = 0
						.SalesMonthToDate = 0
						.MarginMonthToDate = 0
						.SalesMonthToDateLastYear = 0
						.MarginMonthToDateLastYear = 0
						.SalesYearToDate = 0
						.MarginYearToDate = 0
						.SalesYearToDateLastYear = 0
						.MarginYearToDateLastYear = 0
						.Sales_LikeTotal = 0
						.Margin_LikeTotal = 0
						.SalesLastYear_LikeTotal = 0
						.MarginLastYear_LikeTotal = 0
						.SalesMonthToDate_LikeTotal = 0
						.MarginMonthToDate_LikeTotal = 0
						.SalesMonthToDateLastYear_LikeTotal = 0
						.MarginMonthToDateLastYear_LikeTotal = 0
						.SalesYearToDate_LikeTotal = 0
						.MarginYearToDate_LikeTotal = 0
						.SalesYearToDateLastYear_LikeTotal = 0
						.MarginYearToDateLastYear_LikeTotal = 0
					End With
					' Assigned only after every property is set, so _empty never refers to a
					' half-filled line.
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property


		''' <summary>
		''' Looks up each public property by name through reflection and returns them in a fixed
		''' order matching Items. Type.GetProperty returns Nothing for an unknown name, so a
		''' misspelled or renamed property adds a Nothing entry instead of failing here.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim infoes As New PropertyInfoCollection()
			Dim type As Type = GetType(AchievedMarginReportLine)
			infoes.Add(type.GetProperty("Country"))
			infoes.Add(type.GetProperty("State"))
			infoes.Add(type.GetProperty("Area"))
			infoes.Add(type.GetProperty("Entity"))
			infoes.Add(type.GetProperty("ReportLevel"))
			infoes.Add(type.GetProperty("Sales"))
			infoes.Add(type.GetProperty("Margin"))
			infoes.Add(type.GetProperty("SalesLastYear"))
			infoes.Add(type.GetProperty("MarginLastYear"))
			infoes.Add(type.GetProperty("SalesMonthToDate"))
			infoes.Add(type.GetProperty("MarginMonthToDate"))
			infoes.Add(type.GetProperty("SalesMonthToDateLastYear"))
			infoes.Add(type.GetProperty("MarginMonthToDateLastYear"))
			infoes.Add(type.GetProperty("SalesYearToDate"))
			infoes.Add(type.GetProperty("MarginYearToDate"))
			infoes.Add(type.GetProperty("SalesYearToDateLastYear"))
			infoes.Add(type.GetProperty("MarginYearToDateLastYear"))
			' The _LikeTotal entries come after the twelve plain figures, as in the field list and
			' in Items.
			infoes.Add(type.GetProperty("Sales_LikeTotal"))
			infoes.Add(type.GetProperty("Margin_LikeTotal"))
			infoes.Add(type.GetProperty("SalesLastYear_LikeTotal"))
			infoes.Add(type.GetProperty("MarginLastYear_LikeTotal"))
			infoes.Add(type.GetProperty("SalesMonthToDate_LikeTotal"))
			infoes.Add(type.GetProperty("MarginMonthToDate_LikeTotal"))
			infoes.Add(type.GetProperty("SalesMonthToDateLastYear_LikeTotal"))
			infoes.Add(type.GetProperty("MarginMonthToDateLastYear_LikeTotal"))
			infoes.Add(type.GetProperty("SalesYearToDate_LikeTotal"))
			infoes.Add(type.GetProperty("MarginYearToDate_LikeTotal"))
			infoes.Add(type.GetProperty("SalesYearToDateLastYear_LikeTotal"))
			infoes.Add(type.GetProperty("MarginYearToDateLastYear_LikeTotal"))
			Return infoes
		End Function

		''' <summary>
		''' Returns the full property list unchanged, so reading from a source uses the same 29
		''' properties as every other use, and a change to PropertyInformation applies to both.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

	End Class

End Namespace
