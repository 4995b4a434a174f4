Imports System.Reflection
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities

Namespace Sales
	''' <summary>
	''' Serializable record for one report row: a country, state, area or entity at a given
	''' ReportLevel. Lunch and dinner figures are kept apart for the day, month to date, year to
	''' date and six periods. Setters raise PropertyChanged only on a real change and drop the
	''' cached Items dictionary. Constructors write the fields directly and raise nothing.
	''' </summary>
	<Serializable()> Public Class SpeedOfServiceReportLine
		Inherits EntityBase

#Region " Class Member Declarations "

		''' <summary>
		''' DebuggerBrowsable Never hides the backing fields, so the debugger shows only the
		''' properties.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _country As String
		''' <summary>
		''' Like the other four text fields, _state has no initialiser. It is Nothing after New()
		''' and stays Nothing until the full constructor, a load path or a setter writes it.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _state As String
		''' <summary>
		''' _area is stored and compared on its own. Nothing here checks that an area belongs to the
		''' country or state beside it, so any mix of the four place strings is accepted.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _area As String
		''' <summary>
		''' _entity is read and written like the other place fields. No ReportLevel value makes it
		''' required, so Nothing, String.Empty and any text are all states the class will hold.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
		''' <summary>
		''' _reportLevel is plain text, not an enumeration, so any string is accepted. Because the
		''' setter compares ordinally, "Area" and "area" are different levels, and switching between
		''' them raises PropertyChanged.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportLevel As String
		''' <summary>
		''' Each figure comes as a triple: count, total seconds, and a third value. The class never
		''' derives the third from the first two. For example, 40 lunches over 6,000 seconds make
		''' 150 seconds each, but SOSLunch holds whatever was loaded or assigned.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchCount As Decimal = 0
		''' <summary>
		''' Total seconds is a Decimal, so a fractional total such as 6,000.5 is held exactly in
		''' base ten. It is not rounded when stored, when compared in the setter, or when boxed into
		''' Items.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchTotalSeconds As Decimal = 0
		''' <summary>
		''' Starts at 0 along with the count and total, so a line from New() reads 0 for all three.
		''' This class does no division, so a zero count causes no error here; callers that divide
		''' must guard it.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunch As Decimal = 0
		''' <summary>
		''' The dinner triple mirrors the lunch triple above. Lunch and dinner are never added
		''' together here, so a combined day figure, such as 40 lunches plus 25 dinners giving 65,
		''' is left to the caller.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerCount As Decimal = 0
		''' <summary>
		''' Dinner total seconds for the day. For example, 25 dinners over 4,500 seconds work out at
		''' 180 seconds each, but that quotient is only what a caller could compute; the field keeps
		''' the raw total.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerTotalSeconds As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinner As Decimal = 0
		''' <summary>
		''' Month-to-date lunch count, separate from the day count. No code here checks that the
		''' month figure is at least the day figure, so a month count below the day count is stored
		''' as given.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchCountMonthToDate As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchTotalSecondsMonthToDate As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchMonthToDate As Decimal = 0
		''' <summary>
		''' Month-to-date dinner count, the first of the month's dinner triple. It changes
		''' independently of the lunch month fields and of the day dinner fields.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerCountMonthToDate As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerTotalSecondsMonthToDate As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerMonthToDate As Decimal = 0
		''' <summary>
		''' Year-to-date lunch count. With day 40 and month 900, a year value of 10,000 or of 5 is
		''' equally accepted; the order between day, month and year totals is up to whoever fills
		''' the row.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchCountYearToDate As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchTotalSecondsYearToDate As Decimal = 0
		''' <summary>
		''' The year's third lunch figure changes only when it is assigned or loaded. It can lag
		''' behind the year count and seconds when a caller updates only those two.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchYearToDate As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerCountYearToDate As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerTotalSecondsYearToDate As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerYearToDate As Decimal = 0
		''' <summary>
		''' The six lunch periods are separate scalar fields, not an array. Code that walks periods
		''' must name each member, or build Items keys from the period number, such as
		''' "SOSLunchCountPeriod" &amp; 3.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchCountPeriod1 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchTotalSecondsPeriod1 As Decimal = 0
		''' <summary>
		''' Third lunch figure for period 1. For example, 12 lunches over 1,440 seconds would work
		''' out at 120 seconds each, yet this field holds its own value and is not updated when the
		''' other two change.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchPeriod1 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchCountPeriod2 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchTotalSecondsPeriod2 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchPeriod2 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchCountPeriod3 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchTotalSecondsPeriod3 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchPeriod3 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchCountPeriod4 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchTotalSecondsPeriod4 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchPeriod4 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchCountPeriod5 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchTotalSecondsPeriod5 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchPeriod5 As Decimal = 0
		''' <summary>
		''' Period 6 is the last lunch period. There is no seventh field, key or property, so
		''' storing one would mean new members in every constructor, in Items, in Empty and in
		''' PropertyInformation.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchCountPeriod6 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchTotalSecondsPeriod6 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSLunchPeriod6 As Decimal = 0
		''' <summary>
		''' Dinner periods come after all six lunch periods rather than alternating with them.
		''' Parameters, Items keys and PropertyInformation all share this grouping, so the period 1
		''' dinner count is the 42nd value: five strings and 36 figures come before it.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerCountPeriod1 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerTotalSecondsPeriod1 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerPeriod1 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerCountPeriod2 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerTotalSecondsPeriod2 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerPeriod2 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerCountPeriod3 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerTotalSecondsPeriod3 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerPeriod3 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerCountPeriod4 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerTotalSecondsPeriod4 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerPeriod4 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerCountPeriod5 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerTotalSecondsPeriod5 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerPeriod5 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerCountPeriod6 As Decimal = 0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerTotalSecondsPeriod6 As Decimal = 0
		''' <summary>
		''' The last of the 54 Decimal fields. The full constructor's final parameter, the last
		''' Items key and the last PropertyInformation entry all refer to it.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOSDinnerPeriod6 As Decimal = 0

		''' <summary>
		''' Nothing means not yet built, or stale after a change. Every setter resets it after a
		''' real change, and Items refills it on the next read.
		''' </summary>
		Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Public Properties "

		''' <summary>
		''' Overridable like every property here. An override that does not call the base skips both
		''' the change test and the cache clear.
		''' </summary>
		Public Overridable Property Country() As String
			Get
				' Returns the stored reference unchanged. After New() this is Nothing, so a caller
				' that formats or compares the text should allow for a missing value.
				Return _country
			End Get
			Set(ByVal value As String)
				' AndAlso binds tighter than OrElse, so this reads as three cases: Nothing to
				' text, text to different text, and text to Nothing. The first case
				' short-circuits, so _country.Equals only runs when _country is set. Nothing to
				' Nothing, and equal text, fall through with no event. String.Equals is ordinal
				' and case-sensitive, so "ny" to "NY" counts as a change.
				If _country Is Nothing AndAlso value IsNot Nothing OrElse _
						value IsNot Nothing AndAlso Not _country.Equals(value) OrElse _
						value Is Nothing AndAlso _country IsNot Nothing Then
					' This write happens only inside the change test. Assigning the same text
					' twice leaves the field, the cache and any listeners untouched.
					_country = value
					' _items is cleared before the event is raised, so a handler that reads Items
					' during the event gets the new value. Every setter in the class uses this order.
					' Clearing the cache makes the next Items read rebuild with the new value.
					' Without this line, Items would keep reporting the old one.
					_items = Nothing
					' The literal "Country" is the name listeners receive. Renaming the property
					' without changing this string leaves bound code listening for a name that no
					' longer exists.
					OnPropertyChanged("Country")
				End If
			End Set
		End Property

		''' <summary>
		''' Same change test and step order as Country.
		''' </summary>
		Public Overridable Property State() As String
			Get
				' Returns the raw field. It reads String.Empty on the shared Empty instance and
				' Nothing on a line from New(), so these two "blank" states are not equal.
				Return _state
			End Get
			Set(ByVal value As String)
				' Worked trace with "NY" stored and "NY" assigned. The first clause fails because
				' _state is set, the second because Equals is True, and the third because value is
				' set, so nothing happens. With "NY" stored and Nothing assigned, only the third
				' clause holds and the field is cleared.
				If _state Is Nothing AndAlso value IsNot Nothing OrElse _
						value IsNot Nothing AndAlso Not _state.Equals(value) OrElse _
						value Is Nothing AndAlso _state IsNot Nothing Then
					_state = value
					_items = Nothing
					' Raised after _state and _items are updated, so a handler that reads State
					' sees the value just assigned, not the old one.
					OnPropertyChanged("State")
				End If
			End Set
		End Property

		''' <summary>
		''' Same change test and step order as Country.
		''' </summary>
		Public Overridable Property Area() As String
			Get
				' Returns the field directly, with no fallback to String.Empty. Whether callers
				' see Nothing depends on how the line was built.
				Return _area
			End Get
			Set(ByVal value As String)
				' Assigning String.Empty while the field holds Nothing passes the first clause,
				' because String.Empty is not Nothing. Empty relies on this to move its text
				' fields off Nothing.
				If _area Is Nothing AndAlso value IsNot Nothing OrElse _
						value IsNot Nothing AndAlso Not _area.Equals(value) OrElse _
						value Is Nothing AndAlso _area IsNot Nothing Then
					_area = value
					_items = Nothing
					' The event name matches the property name exactly. It is also the Items key
					' for this value, so a listener can use it to look the new value up in a
					' freshly rebuilt Items.
					OnPropertyChanged("Area")
				End If
			End Set
		End Property

		''' <summary>
		''' Same change test and step order as Country.
		''' </summary>
		Public Overridable Property Entity() As String
			Get
				' The getter does not build or touch Items. Reading Entity costs only a field
				' read, whatever the cache state.
				Return _entity
			End Get
			Set(ByVal value As String)
				' When _entity holds text and value is Nothing, the second clause stops at value
				' IsNot Nothing, so _entity.Equals is never called with Nothing. The third clause
				' then reports the change.
				If _entity Is Nothing AndAlso value IsNot Nothing OrElse _
						value IsNot Nothing AndAlso Not _entity.Equals(value) OrElse _
						value Is Nothing AndAlso _entity IsNot Nothing Then
					_entity = value
					_items = Nothing
					' After this event, any Items dictionary a caller took earlier still shows the
					' old Entity. Only a new read of Items reflects the change.
					OnPropertyChanged("Entity")
				End If
			End Set
		End Property

		''' <summary>
		''' Same change test and step order as Country.
		''' </summary>
		Public Overridable Property ReportLevel() As String
			Get
				' Returns whatever text was stored, including text that differs from other lines
				' only in case or spacing. No normalising is done on read or write.
				Return _reportLevel
			End Get
			Set(ByVal value As String)
				' Worked trace with Nothing stored and Nothing assigned: all three clauses fail.
				' Clearing an already empty level raises nothing and keeps any built Items.
				If _reportLevel Is Nothing AndAlso value IsNot Nothing OrElse _
						value IsNot Nothing AndAlso Not _reportLevel.Equals(value) OrElse _
						value Is Nothing AndAlso _reportLevel IsNot Nothing Then
					_reportLevel = value
					_items = Nothing
					' The setter is the only path here that raises this event. The constructors
					' and load paths write _reportLevel without notifying anyone.
					OnPropertyChanged("ReportLevel")
				End If
			End Set
		End Property

		''' <summary>
		''' Day figures: lunch count, total seconds and SOSLunch, then the same three for dinner.
		''' </summary>
		Public Overridable Property SOSLunchCount() As Decimal
			Get
				' Returns the field directly. A count loaded from a DataRow or dictionary is
				' already in place, so no lazy load happens on first read.
				Return _sOSLunchCount
			End Get
			Set(ByVal value As Decimal)
				' Boxing a Decimal with CObj never gives Nothing, so the first and third clauses
				' are always False and only the Equals test decides. Decimal.Equals compares
				' value, not scale: assigning 1.50 over a stored 1.5 raises no event and keeps
				' 1.5. Every Decimal property below uses this same test.
				If CObj(_sOSLunchCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchCount.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchCount) IsNot Nothing Then
					' Once this runs, the old count survives only in an Items dictionary that some
					' caller still holds. The next line drops the cache rather than patching the
					' single key.
					_sOSLunchCount = value
					_items = Nothing
					' Each Decimal setter raises exactly one event for its own name. Setting a
					' whole triple therefore raises up to three events, and clears the cache up to
					' three times.
					OnPropertyChanged("SOSLunchCount")
				End If
			End Set
		End Property

		''' <summary>
		''' Changing SOSLunchCount does not touch this total. A caller that changes one member of
		''' the triple must set the other two as well if they are meant to agree.
		''' </summary>
		Public Overridable Property SOSLunchTotalSeconds() As Decimal
			Get
				Return _sOSLunchTotalSeconds
			End Get
			Set(ByVal value As Decimal)
				' No range check exists. Negative or very large totals pass this test like any
				' other Decimal, and only equality with the stored value decides whether the field
				' is written.
				If CObj(_sOSLunchTotalSeconds) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchTotalSeconds.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchTotalSeconds) IsNot Nothing Then
					_sOSLunchTotalSeconds = value
					_items = Nothing
					OnPropertyChanged("SOSLunchTotalSeconds")
				End If
			End Set
		End Property

		''' <summary>
		''' A write here leaves the count and total alone, and writes to those leave this alone.
		''' After New(), setting count 40 and total 6,000 still leaves SOSLunch at 0 until it is
		''' assigned.
		''' </summary>
		Public Overridable Property SOSLunch() As Decimal
			Get
				Return _sOSLunch
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunch) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunch.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunch) IsNot Nothing Then
					_sOSLunch = value
					_items = Nothing
					' Listeners that recalculate a display from the whole triple receive this
					' event separately from the count and total events. They may see a partly
					' updated triple between events.
					OnPropertyChanged("SOSLunch")
				End If
			End Set
		End Property

		''' <summary>
		''' Follows the same value test as the lunch setters. Changing a lunch figure never alters a
		''' dinner figure, but any change clears the one Items cache shared by all values.
		''' </summary>
		Public Overridable Property SOSDinnerCount() As Decimal
			Get
				Return _sOSDinnerCount
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerCount.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerCount) IsNot Nothing Then
					_sOSDinnerCount = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerCount")
				End If
			End Set
		End Property

		''' <summary>
		''' Dinner total seconds for the day. A value of 0 with a nonzero dinner count is stored
		''' without complaint; the class keeps no rule linking the two.
		''' </summary>
		Public Overridable Property SOSDinnerTotalSeconds() As Decimal
			Get
				Return _sOSDinnerTotalSeconds
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerTotalSeconds) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerTotalSeconds.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerTotalSeconds) IsNot Nothing Then
					_sOSDinnerTotalSeconds = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerTotalSeconds")
				End If
			End Set
		End Property

		''' <summary>
		''' Like SOSLunch, this figure is kept only as assigned or loaded. With 25 dinners over
		''' 4,500 seconds it stays at whatever it held, not 180, unless set.
		''' </summary>
		Public Overridable Property SOSDinner() As Decimal
			Get
				Return _sOSDinner
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinner) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinner.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinner) IsNot Nothing Then
					_sOSDinner = value
					_items = Nothing
					' This is the last day figure. The month-to-date group that follows uses the
					' same test, the same cache clear and the same event order.
					OnPropertyChanged("SOSDinner")
				End If
			End Set
		End Property

		''' <summary>
		''' Month-to-date figures, in the same layout as the day ones.
		''' </summary>
		Public Overridable Property SOSLunchCountMonthToDate() As Decimal
			Get
				' Month-to-date values start at 0 after New(). Only the full constructor, the row
				' or dictionary constructors, or a setter give them any other value.
				Return _sOSLunchCountMonthToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchCountMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchCountMonthToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchCountMonthToDate) IsNot Nothing Then
					_sOSLunchCountMonthToDate = value
					_items = Nothing
					OnPropertyChanged("SOSLunchCountMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Month-to-date lunch seconds. This is independent of the day total, so adding a day's
		''' seconds to the month total is the caller's job; for example, 6,000 on 180,000 gives
		''' 186,000.
		''' </summary>
		Public Overridable Property SOSLunchTotalSecondsMonthToDate() As Decimal
			Get
				Return _sOSLunchTotalSecondsMonthToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchTotalSecondsMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchTotalSecondsMonthToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchTotalSecondsMonthToDate) IsNot Nothing Then
					_sOSLunchTotalSecondsMonthToDate = value
					_items = Nothing
					OnPropertyChanged("SOSLunchTotalSecondsMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' The month's third lunch figure. Assigning it raises one event and clears the cache, even
		''' when the month count and seconds are unchanged.
		''' </summary>
		Public Overridable Property SOSLunchMonthToDate() As Decimal
			Get
				Return _sOSLunchMonthToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchMonthToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchMonthToDate) IsNot Nothing Then
					_sOSLunchMonthToDate = value
					_items = Nothing
					OnPropertyChanged("SOSLunchMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Month-to-date dinner count. The setter treats 0 like any other value, so moving from 5
		''' to 0 is a change and raises PropertyChanged.
		''' </summary>
		Public Overridable Property SOSDinnerCountMonthToDate() As Decimal
			Get
				Return _sOSDinnerCountMonthToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerCountMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerCountMonthToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerCountMonthToDate) IsNot Nothing Then
					_sOSDinnerCountMonthToDate = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerCountMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Month-to-date dinner seconds. Decimal.Equals ignores scale, so reloading 4500.00 over a
		''' stored 4500 counts as no change and keeps the old scale.
		''' </summary>
		Public Overridable Property SOSDinnerTotalSecondsMonthToDate() As Decimal
			Get
				Return _sOSDinnerTotalSecondsMonthToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerTotalSecondsMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerTotalSecondsMonthToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerTotalSecondsMonthToDate) IsNot Nothing Then
					_sOSDinnerTotalSecondsMonthToDate = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerTotalSecondsMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' The month's third dinner figure. It ends the month group; the year-to-date group below
		''' keeps the same count, seconds and third-figure order.
		''' </summary>
		Public Overridable Property SOSDinnerMonthToDate() As Decimal
			Get
				Return _sOSDinnerMonthToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerMonthToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerMonthToDate) IsNot Nothing Then
					_sOSDinnerMonthToDate = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerMonthToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Year-to-date figures, in the same layout as the day ones.
		''' </summary>
		Public Overridable Property SOSLunchCountYearToDate() As Decimal
			Get
				' Year-to-date lunch count, read straight from its field. It is separate from both
				' the day and month counts, so no rollup happens on read.
				Return _sOSLunchCountYearToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchCountYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchCountYearToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchCountYearToDate) IsNot Nothing Then
					_sOSLunchCountYearToDate = value
					_items = Nothing
					OnPropertyChanged("SOSLunchCountYearToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Year-to-date lunch seconds. Decimal holds up to 28 or 29 significant digits, so a year's
		''' total seconds fits without loss; arithmetic that overflows Decimal would throw before
		''' any assignment here.
		''' </summary>
		Public Overridable Property SOSLunchTotalSecondsYearToDate() As Decimal
			Get
				Return _sOSLunchTotalSecondsYearToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchTotalSecondsYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchTotalSecondsYearToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchTotalSecondsYearToDate) IsNot Nothing Then
					_sOSLunchTotalSecondsYearToDate = value
					_items = Nothing
					OnPropertyChanged("SOSLunchTotalSecondsYearToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' The year's third lunch figure. Like the other third figures it is not refreshed when the
		''' year count or seconds change.
		''' </summary>
		Public Overridable Property SOSLunchYearToDate() As Decimal
			Get
				Return _sOSLunchYearToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchYearToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchYearToDate) IsNot Nothing Then
					_sOSLunchYearToDate = value
					_items = Nothing
					OnPropertyChanged("SOSLunchYearToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Year-to-date dinner count. Assigning the stored value again raises nothing, so writing a
		''' whole loaded line back through the setters fires events only for the values that differ.
		''' </summary>
		Public Overridable Property SOSDinnerCountYearToDate() As Decimal
			Get
				Return _sOSDinnerCountYearToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerCountYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerCountYearToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerCountYearToDate) IsNot Nothing Then
					_sOSDinnerCountYearToDate = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerCountYearToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Year-to-date dinner seconds. This setter and the other 53 Decimal setters differ only in
		''' the field and the name passed to OnPropertyChanged.
		''' </summary>
		Public Overridable Property SOSDinnerTotalSecondsYearToDate() As Decimal
			Get
				Return _sOSDinnerTotalSecondsYearToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerTotalSecondsYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerTotalSecondsYearToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerTotalSecondsYearToDate) IsNot Nothing Then
					_sOSDinnerTotalSecondsYearToDate = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerTotalSecondsYearToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' The last year-to-date figure. The lunch period triples, 1 to 6, follow it.
		''' </summary>
		Public Overridable Property SOSDinnerYearToDate() As Decimal
			Get
				Return _sOSDinnerYearToDate
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerYearToDate.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerYearToDate) IsNot Nothing Then
					_sOSDinnerYearToDate = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerYearToDate")
				End If
			End Set
		End Property

		''' <summary>
		''' Lunch figures for periods 1 to 6, each as count, total seconds, then the third figure.
		''' </summary>
		Public Overridable Property SOSLunchCountPeriod1() As Decimal
			Get
				' Period 1 lunch count, read directly. Periods are numbered from 1, with no period
				' 0 field or key.
				Return _sOSLunchCountPeriod1
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchCountPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchCountPeriod1.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchCountPeriod1) IsNot Nothing Then
					_sOSLunchCountPeriod1 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchCountPeriod1")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 1 lunch seconds. Setting this does not affect the day, month or year totals, so
		''' period and running totals can disagree if only one is updated.
		''' </summary>
		Public Overridable Property SOSLunchTotalSecondsPeriod1() As Decimal
			Get
				Return _sOSLunchTotalSecondsPeriod1
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchTotalSecondsPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchTotalSecondsPeriod1.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchTotalSecondsPeriod1) IsNot Nothing Then
					_sOSLunchTotalSecondsPeriod1 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchTotalSecondsPeriod1")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 1 third lunch figure. With 12 lunches over 1,440 seconds stored, this still reads
		''' whatever it was last given.
		''' </summary>
		Public Overridable Property SOSLunchPeriod1() As Decimal
			Get
				Return _sOSLunchPeriod1
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchPeriod1.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchPeriod1) IsNot Nothing Then
					_sOSLunchPeriod1 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchPeriod1")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 2 lunch count has its own field. Writing period 1 values never shifts or copies
		''' anything into period 2.
		''' </summary>
		Public Overridable Property SOSLunchCountPeriod2() As Decimal
			Get
				Return _sOSLunchCountPeriod2
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchCountPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchCountPeriod2.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchCountPeriod2) IsNot Nothing Then
					_sOSLunchCountPeriod2 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchCountPeriod2")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 2 lunch seconds. As with every figure, a repeated assignment of the same value is
		''' silent.
		''' </summary>
		Public Overridable Property SOSLunchTotalSecondsPeriod2() As Decimal
			Get
				Return _sOSLunchTotalSecondsPeriod2
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchTotalSecondsPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchTotalSecondsPeriod2.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchTotalSecondsPeriod2) IsNot Nothing Then
					_sOSLunchTotalSecondsPeriod2 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchTotalSecondsPeriod2")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 2 third lunch figure. Its event name, Items key and PropertyInformation name are
		''' all the same literal text, which must be kept in step by hand.
		''' </summary>
		Public Overridable Property SOSLunchPeriod2() As Decimal
			Get
				Return _sOSLunchPeriod2
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchPeriod2.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchPeriod2) IsNot Nothing Then
					_sOSLunchPeriod2 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchPeriod2")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 3 lunch count. Periods are plain numbered slots, and nothing here ties a slot
		''' number to a calendar span.
		''' </summary>
		Public Overridable Property SOSLunchCountPeriod3() As Decimal
			Get
				Return _sOSLunchCountPeriod3
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchCountPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchCountPeriod3.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchCountPeriod3) IsNot Nothing Then
					_sOSLunchCountPeriod3 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchCountPeriod3")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 3 lunch seconds. For example, moving from 1,200 to 1,260 passes the Not Equals
		''' clause, writes the field, clears Items and raises one event.
		''' </summary>
		Public Overridable Property SOSLunchTotalSecondsPeriod3() As Decimal
			Get
				Return _sOSLunchTotalSecondsPeriod3
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchTotalSecondsPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchTotalSecondsPeriod3.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchTotalSecondsPeriod3) IsNot Nothing Then
					_sOSLunchTotalSecondsPeriod3 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchTotalSecondsPeriod3")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 3 third lunch figure, set only by assignment or load.
		''' </summary>
		Public Overridable Property SOSLunchPeriod3() As Decimal
			Get
				Return _sOSLunchPeriod3
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchPeriod3.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchPeriod3) IsNot Nothing Then
					_sOSLunchPeriod3 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchPeriod3")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 4 lunch count, following the same count, seconds, third-figure layout as periods
		''' 1 to 3.
		''' </summary>
		Public Overridable Property SOSLunchCountPeriod4() As Decimal
			Get
				Return _sOSLunchCountPeriod4
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchCountPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchCountPeriod4.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchCountPeriod4) IsNot Nothing Then
					_sOSLunchCountPeriod4 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchCountPeriod4")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 4 lunch seconds. A zero total beside a nonzero count is accepted.
		''' </summary>
		Public Overridable Property SOSLunchTotalSecondsPeriod4() As Decimal
			Get
				Return _sOSLunchTotalSecondsPeriod4
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchTotalSecondsPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchTotalSecondsPeriod4.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchTotalSecondsPeriod4) IsNot Nothing Then
					_sOSLunchTotalSecondsPeriod4 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchTotalSecondsPeriod4")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 4 third lunch figure. Clearing the cache here forces a full rebuild of all 59
		''' Items entries on the next read, not just this one.
		''' </summary>
		Public Overridable Property SOSLunchPeriod4() As Decimal
			Get
				Return _sOSLunchPeriod4
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchPeriod4.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchPeriod4) IsNot Nothing Then
					_sOSLunchPeriod4 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchPeriod4")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 5 lunch count, read directly from its own field.
		''' </summary>
		Public Overridable Property SOSLunchCountPeriod5() As Decimal
			Get
				Return _sOSLunchCountPeriod5
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchCountPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchCountPeriod5.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchCountPeriod5) IsNot Nothing Then
					_sOSLunchCountPeriod5 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchCountPeriod5")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 5 lunch seconds. Negative values pass the test and are stored like positive ones.
		''' </summary>
		Public Overridable Property SOSLunchTotalSecondsPeriod5() As Decimal
			Get
				Return _sOSLunchTotalSecondsPeriod5
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchTotalSecondsPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchTotalSecondsPeriod5.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchTotalSecondsPeriod5) IsNot Nothing Then
					_sOSLunchTotalSecondsPeriod5 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchTotalSecondsPeriod5")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 5 third lunch figure, changed only by assignment or load.
		''' </summary>
		Public Overridable Property SOSLunchPeriod5() As Decimal
			Get
				Return _sOSLunchPeriod5
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchPeriod5.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchPeriod5) IsNot Nothing Then
					_sOSLunchPeriod5 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchPeriod5")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 6 lunch count, the start of the last lunch period triple.
		''' </summary>
		Public Overridable Property SOSLunchCountPeriod6() As Decimal
			Get
				Return _sOSLunchCountPeriod6
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchCountPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchCountPeriod6.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchCountPeriod6) IsNot Nothing Then
					_sOSLunchCountPeriod6 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchCountPeriod6")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 6 lunch seconds. As with earlier periods, it is independent of the running
		''' totals.
		''' </summary>
		Public Overridable Property SOSLunchTotalSecondsPeriod6() As Decimal
			Get
				Return _sOSLunchTotalSecondsPeriod6
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchTotalSecondsPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchTotalSecondsPeriod6.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchTotalSecondsPeriod6) IsNot Nothing Then
					_sOSLunchTotalSecondsPeriod6 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchTotalSecondsPeriod6")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 6 third lunch figure, the last lunch value. The dinner period triples begin after
		''' it.
		''' </summary>
		Public Overridable Property SOSLunchPeriod6() As Decimal
			Get
				Return _sOSLunchPeriod6
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSLunchPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSLunchPeriod6.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSLunchPeriod6) IsNot Nothing Then
					_sOSLunchPeriod6 = value
					_items = Nothing
					OnPropertyChanged("SOSLunchPeriod6")
				End If
			End Set
		End Property

		''' <summary>
		''' Dinner figures for periods 1 to 6, in the same layout as the lunch periods.
		''' </summary>
		Public Overridable Property SOSDinnerCountPeriod1() As Decimal
			Get
				' Period 1 dinner count. Lunch and dinner periods with the same number are
				' separate fields, so setting one leaves the other untouched.
				Return _sOSDinnerCountPeriod1
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerCountPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerCountPeriod1.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerCountPeriod1) IsNot Nothing Then
					_sOSDinnerCountPeriod1 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerCountPeriod1")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 1 dinner seconds. For example, 10 dinners over 1,800 seconds work out at 180
		''' seconds each, but this field keeps only the raw total.
		''' </summary>
		Public Overridable Property SOSDinnerTotalSecondsPeriod1() As Decimal
			Get
				Return _sOSDinnerTotalSecondsPeriod1
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerTotalSecondsPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerTotalSecondsPeriod1.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerTotalSecondsPeriod1) IsNot Nothing Then
					_sOSDinnerTotalSecondsPeriod1 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerTotalSecondsPeriod1")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 1 third dinner figure, held as assigned rather than derived from the two before
		''' it.
		''' </summary>
		Public Overridable Property SOSDinnerPeriod1() As Decimal
			Get
				Return _sOSDinnerPeriod1
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerPeriod1.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerPeriod1) IsNot Nothing Then
					_sOSDinnerPeriod1 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerPeriod1")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 2 dinner count, with the same value test as every Decimal setter.
		''' </summary>
		Public Overridable Property SOSDinnerCountPeriod2() As Decimal
			Get
				Return _sOSDinnerCountPeriod2
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerCountPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerCountPeriod2.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerCountPeriod2) IsNot Nothing Then
					_sOSDinnerCountPeriod2 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerCountPeriod2")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 2 dinner seconds. Assigning 1800.0 over 1800 raises nothing and keeps the stored
		''' 1800.
		''' </summary>
		Public Overridable Property SOSDinnerTotalSecondsPeriod2() As Decimal
			Get
				Return _sOSDinnerTotalSecondsPeriod2
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerTotalSecondsPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerTotalSecondsPeriod2.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerTotalSecondsPeriod2) IsNot Nothing Then
					_sOSDinnerTotalSecondsPeriod2 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerTotalSecondsPeriod2")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 2 third dinner figure. It clears the shared cache on any real change.
		''' </summary>
		Public Overridable Property SOSDinnerPeriod2() As Decimal
			Get
				Return _sOSDinnerPeriod2
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerPeriod2.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerPeriod2) IsNot Nothing Then
					_sOSDinnerPeriod2 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerPeriod2")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 3 dinner count, independent of the period 3 lunch count.
		''' </summary>
		Public Overridable Property SOSDinnerCountPeriod3() As Decimal
			Get
				Return _sOSDinnerCountPeriod3
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerCountPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerCountPeriod3.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerCountPeriod3) IsNot Nothing Then
					_sOSDinnerCountPeriod3 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerCountPeriod3")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 3 dinner seconds. No rule ties it to the day or month dinner totals.
		''' </summary>
		Public Overridable Property SOSDinnerTotalSecondsPeriod3() As Decimal
			Get
				Return _sOSDinnerTotalSecondsPeriod3
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerTotalSecondsPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerTotalSecondsPeriod3.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerTotalSecondsPeriod3) IsNot Nothing Then
					_sOSDinnerTotalSecondsPeriod3 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerTotalSecondsPeriod3")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 3 third dinner figure, changed only by assignment or load.
		''' </summary>
		Public Overridable Property SOSDinnerPeriod3() As Decimal
			Get
				Return _sOSDinnerPeriod3
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerPeriod3.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerPeriod3) IsNot Nothing Then
					_sOSDinnerPeriod3 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerPeriod3")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 4 dinner count. Moving between 0 and any other value is a real change and raises
		''' PropertyChanged.
		''' </summary>
		Public Overridable Property SOSDinnerCountPeriod4() As Decimal
			Get
				Return _sOSDinnerCountPeriod4
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerCountPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerCountPeriod4.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerCountPeriod4) IsNot Nothing Then
					_sOSDinnerCountPeriod4 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerCountPeriod4")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 4 dinner seconds, stored exactly as Decimal without rounding.
		''' </summary>
		Public Overridable Property SOSDinnerTotalSecondsPeriod4() As Decimal
			Get
				Return _sOSDinnerTotalSecondsPeriod4
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerTotalSecondsPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerTotalSecondsPeriod4.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerTotalSecondsPeriod4) IsNot Nothing Then
					_sOSDinnerTotalSecondsPeriod4 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerTotalSecondsPeriod4")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 4 third dinner figure, with the same cache clear and event order as the rest.
		''' </summary>
		Public Overridable Property SOSDinnerPeriod4() As Decimal
			Get
				Return _sOSDinnerPeriod4
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerPeriod4.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerPeriod4) IsNot Nothing Then
					_sOSDinnerPeriod4 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerPeriod4")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 5 dinner count, read and written like the other period counts.
		''' </summary>
		Public Overridable Property SOSDinnerCountPeriod5() As Decimal
			Get
				Return _sOSDinnerCountPeriod5
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerCountPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerCountPeriod5.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerCountPeriod5) IsNot Nothing Then
					_sOSDinnerCountPeriod5 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerCountPeriod5")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 5 dinner seconds. Negative and zero values are stored as given.
		''' </summary>
		Public Overridable Property SOSDinnerTotalSecondsPeriod5() As Decimal
			Get
				Return _sOSDinnerTotalSecondsPeriod5
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerTotalSecondsPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerTotalSecondsPeriod5.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerTotalSecondsPeriod5) IsNot Nothing Then
					_sOSDinnerTotalSecondsPeriod5 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerTotalSecondsPeriod5")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 5 third dinner figure, held as last assigned or loaded.
		''' </summary>
		Public Overridable Property SOSDinnerPeriod5() As Decimal
			Get
				Return _sOSDinnerPeriod5
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerPeriod5.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerPeriod5) IsNot Nothing Then
					_sOSDinnerPeriod5 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerPeriod5")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 6 dinner count, the start of the final triple.
		''' </summary>
		Public Overridable Property SOSDinnerCountPeriod6() As Decimal
			Get
				Return _sOSDinnerCountPeriod6
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerCountPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerCountPeriod6.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerCountPeriod6) IsNot Nothing Then
					_sOSDinnerCountPeriod6 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerCountPeriod6")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 6 dinner seconds, the second-to-last figure in every ordered list in the class.
		''' </summary>
		Public Overridable Property SOSDinnerTotalSecondsPeriod6() As Decimal
			Get
				Return _sOSDinnerTotalSecondsPeriod6
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerTotalSecondsPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerTotalSecondsPeriod6.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerTotalSecondsPeriod6) IsNot Nothing Then
					_sOSDinnerTotalSecondsPeriod6 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerTotalSecondsPeriod6")
				End If
			End Set
		End Property

		''' <summary>
		''' Period 6 third dinner figure, the last property. It matches the final constructor
		''' parameter, Items key and PropertyInformation entry.
		''' </summary>
		Public Overridable Property SOSDinnerPeriod6() As Decimal
			Get
				Return _sOSDinnerPeriod6
			End Get
			Set(ByVal value As Decimal)
				If CObj(_sOSDinnerPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
						CObj(value) IsNot Nothing AndAlso Not _sOSDinnerPeriod6.Equals(value) OrElse _
						CObj(value) Is Nothing AndAlso CObj(_sOSDinnerPeriod6) IsNot Nothing Then
					_sOSDinnerPeriod6 = value
					_items = Nothing
					OnPropertyChanged("SOSDinnerPeriod6")
				End If
			End Set
		End Property

		''' <summary>
		''' Leaves the five strings as Nothing and every figure at 0. This differs from Empty, whose
		''' strings are String.Empty.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Every figure is a Decimal, and they sit side by side, so swapping two arguments still
		''' compiles. The order is day, month to date, year to date, lunch periods 1 to 6, then
		''' dinner periods 1 to 6. Each group is count, total seconds, then the third figure.
		''' </summary>
		Public Sub New(
				ByVal country As String,
				ByVal state As String,
				ByVal area As String,
				ByVal entity As String,
				ByVal reportLevel As String,
				ByVal sOSLunchCount As Decimal,
				ByVal sOSLunchTotalSeconds As Decimal,
				ByVal sOSLunch As Decimal,
				ByVal sOSDinnerCount As Decimal,
				ByVal sOSDinnerTotalSeconds As Decimal,
				ByVal sOSDinner As Decimal,
				ByVal sOSLunchCountMonthToDate As Decimal,
				ByVal sOSLunchTotalSecondsMonthToDate As Decimal,
				ByVal sOSLunchMonthToDate As Decimal,
				ByVal sOSDinnerCountMonthToDate As Decimal,
				ByVal sOSDinnerTotalSecondsMonthToDate As Decimal,
				ByVal sOSDinnerMonthToDate As Decimal,
				ByVal sOSLunchCountYearToDate As Decimal,
				ByVal sOSLunchTotalSecondsYearToDate As Decimal,
				ByVal sOSLunchYearToDate As Decimal,
				ByVal sOSDinnerCountYearToDate As Decimal,
				ByVal sOSDinnerTotalSecondsYearToDate As Decimal,
				ByVal sOSDinnerYearToDate As Decimal,
				ByVal sOSLunchCountPeriod1 As Decimal,
				ByVal sOSLunchTotalSecondsPeriod1 As Decimal,
				ByVal sOSLunchPeriod1 As Decimal,
				ByVal sOSLunchCountPeriod2 As Decimal,
				ByVal sOSLunchTotalSecondsPeriod2 As Decimal,
				ByVal sOSLunchPeriod2 As Decimal,
				ByVal sOSLunchCountPeriod3 As Decimal,
				ByVal sOSLunchTotalSecondsPeriod3 As Decimal,
				ByVal sOSLunchPeriod3 As Decimal,
				ByVal sOSLunchCountPeriod4 As Decimal,
				ByVal sOSLunchTotalSecondsPeriod4 As Decimal,
				ByVal sOSLunchPeriod4 As Decimal,
				ByVal sOSLunchCountPeriod5 As Decimal,
				ByVal sOSLunchTotalSecondsPeriod5 As Decimal,
				ByVal sOSLunchPeriod5 As Decimal,
				ByVal sOSLunchCountPeriod6 As Decimal,
				ByVal sOSLunchTotalSecondsPeriod6 As Decimal,
				ByVal sOSLunchPeriod6 As Decimal,
				ByVal sOSDinnerCountPeriod1 As Decimal,
				ByVal sOSDinnerTotalSecondsPeriod1 As Decimal,
				ByVal sOSDinnerPeriod1 As Decimal,
				ByVal sOSDinnerCountPeriod2 As Decimal,
				ByVal sOSDinnerTotalSecondsPeriod2 As Decimal,
				ByVal sOSDinnerPeriod2 As Decimal,
				ByVal sOSDinnerCountPeriod3 As Decimal,
				ByVal sOSDinnerTotalSecondsPeriod3 As Decimal,
				ByVal sOSDinnerPeriod3 As Decimal,
				ByVal sOSDinnerCountPeriod4 As Decimal,
				ByVal sOSDinnerTotalSecondsPeriod4 As Decimal,
				ByVal sOSDinnerPeriod4 As Decimal,
				ByVal sOSDinnerCountPeriod5 As Decimal,
				ByVal sOSDinnerTotalSecondsPeriod5 As Decimal,
				ByVal sOSDinnerPeriod5 As Decimal,
				ByVal sOSDinnerCountPeriod6 As Decimal,
				ByVal sOSDinnerTotalSecondsPeriod6 As Decimal,
				ByVal sOSDinnerPeriod6 As Decimal
			)
			' Fields are written directly, so no PropertyChanged is raised and no value is
			' checked. Strings may be Nothing, and nothing compares a group's third figure with
			' its first two.
			_country = country
			' The text is taken as passed, with no trimming. " NY" with a leading space later
			' differs from "NY" under the setters' ordinal compare.
			_state = state
			_area = area
			_entity = entity
			' ReportLevel is stored without validation, so an unknown level text is kept and shows
			' up as is in Items.
			_reportLevel = reportLevel
			' The figures are copied without range checks. A negative count or negative seconds
			' value is stored just like a positive one.
			_sOSLunchCount = sOSLunchCount
			_sOSLunchTotalSeconds = sOSLunchTotalSeconds
			_sOSLunch = sOSLunch
			_sOSDinnerCount = sOSDinnerCount
			_sOSDinnerTotalSeconds = sOSDinnerTotalSeconds
			_sOSDinner = sOSDinner
			' The month-to-date group starts here. Swapping it with the year group would compile,
			' because both are six Decimals in the same order.
			_sOSLunchCountMonthToDate = sOSLunchCountMonthToDate
			_sOSLunchTotalSecondsMonthToDate = sOSLunchTotalSecondsMonthToDate
			_sOSLunchMonthToDate = sOSLunchMonthToDate
			_sOSDinnerCountMonthToDate = sOSDinnerCountMonthToDate
			_sOSDinnerTotalSecondsMonthToDate = sOSDinnerTotalSecondsMonthToDate
			_sOSDinnerMonthToDate = sOSDinnerMonthToDate
			' Year-to-date assignments start here, the 12th to 17th figures, all copied straight
			' to their fields.
			_sOSLunchCountYearToDate = sOSLunchCountYearToDate
			_sOSLunchTotalSecondsYearToDate = sOSLunchTotalSecondsYearToDate
			_sOSLunchYearToDate = sOSLunchYearToDate
			_sOSDinnerCountYearToDate = sOSDinnerCountYearToDate
			_sOSDinnerTotalSecondsYearToDate = sOSDinnerTotalSecondsYearToDate
			_sOSDinnerYearToDate = sOSDinnerYearToDate
			' Lunch period 1 count is the 19th figure. Counting parameters by hand is the only
			' guard against shifting a whole block by one.
			_sOSLunchCountPeriod1 = sOSLunchCountPeriod1
			_sOSLunchTotalSecondsPeriod1 = sOSLunchTotalSecondsPeriod1
			_sOSLunchPeriod1 = sOSLunchPeriod1
			_sOSLunchCountPeriod2 = sOSLunchCountPeriod2
			_sOSLunchTotalSecondsPeriod2 = sOSLunchTotalSecondsPeriod2
			_sOSLunchPeriod2 = sOSLunchPeriod2
			_sOSLunchCountPeriod3 = sOSLunchCountPeriod3
			_sOSLunchTotalSecondsPeriod3 = sOSLunchTotalSecondsPeriod3
			_sOSLunchPeriod3 = sOSLunchPeriod3
			_sOSLunchCountPeriod4 = sOSLunchCountPeriod4
			_sOSLunchTotalSecondsPeriod4 = sOSLunchTotalSecondsPeriod4
			_sOSLunchPeriod4 = sOSLunchPeriod4
			_sOSLunchCountPeriod5 = sOSLunchCountPeriod5
			_sOSLunchTotalSecondsPeriod5 = sOSLunchTotalSecondsPeriod5
			_sOSLunchPeriod5 = sOSLunchPeriod5
			_sOSLunchCountPeriod6 = sOSLunchCountPeriod6
			_sOSLunchTotalSecondsPeriod6 = sOSLunchTotalSecondsPeriod6
			_sOSLunchPeriod6 = sOSLunchPeriod6
			' The dinner period block starts here and mirrors the lunch period block above it.
			_sOSDinnerCountPeriod1 = sOSDinnerCountPeriod1
			_sOSDinnerTotalSecondsPeriod1 = sOSDinnerTotalSecondsPeriod1
			_sOSDinnerPeriod1 = sOSDinnerPeriod1
			_sOSDinnerCountPeriod2 = sOSDinnerCountPeriod2
			_sOSDinnerTotalSecondsPeriod2 = sOSDinnerTotalSecondsPeriod2
			_sOSDinnerPeriod2 = sOSDinnerPeriod2
			_sOSDinnerCountPeriod3 = sOSDinnerCountPeriod3
			_sOSDinnerTotalSecondsPeriod3 = sOSDinnerTotalSecondsPeriod3
			_sOSDinnerPeriod3 = sOSDinnerPeriod3
			_sOSDinnerCountPeriod4 = sOSDinnerCountPeriod4
			_sOSDinnerTotalSecondsPeriod4 = sOSDinnerTotalSecondsPeriod4
			_sOSDinnerPeriod4 = sOSDinnerPeriod4
			_sOSDinnerCountPeriod5 = sOSDinnerCountPeriod5
			_sOSDinnerTotalSecondsPeriod5 = sOSDinnerTotalSecondsPeriod5
			_sOSDinnerPeriod5 = sOSDinnerPeriod5
			_sOSDinnerCountPeriod6 = sOSDinnerCountPeriod6
			_sOSDinnerTotalSecondsPeriod6 = sOSDinnerTotalSecondsPeriod6
			' The last assignment. _items is left Nothing, so the first Items read after
			' construction builds its snapshot from these values.
			_sOSDinnerPeriod6 = sOSDinnerPeriod6
		End Sub

		''' <summary>
		''' Fields are set directly, so no event is raised and _items stays Nothing until Items is
		''' first read. Column names are the property names.
		''' </summary>
		Public Sub New(ByVal row As DataRow)

			' Text columns get Nothing as the third argument here. The dictionary constructor and
			' Empty use String.Empty for the same fields, so the row and dictionary paths have
			' different text fallbacks.
			Me._country = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
			' The column name is the literal string given. If a query names the column
			' differently, this field gets whatever TryGetValueFromRow returns for a name it
			' cannot find.
			Me._state = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
			Me._area = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
			Me._entity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
			' The row constructor fills ReportLevel the same way as the place fields, so a row
			' without that column ends up with the Nothing passed here as the third argument, or
			' whatever the helper returns.
			Me._reportLevel = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
			' Decimal columns get 0 as the third argument, the same value the field initialisers
			' give.
			Me._sOSLunchCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchCount", 0)
			' Of Decimal asks the helper for a Decimal. Any conversion from another column type is
			' done inside TryGetValueFromRow, not in this class.
			Me._sOSLunchTotalSeconds = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchTotalSeconds", 0)
			Me._sOSLunch = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunch", 0)
			Me._sOSDinnerCount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerCount", 0)
			Me._sOSDinnerTotalSeconds = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerTotalSeconds", 0)
			Me._sOSDinner = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinner", 0)
			' Month-to-date columns follow, each read by its exact property name.
			Me._sOSLunchCountMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchCountMonthToDate", 0)
			Me._sOSLunchTotalSecondsMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchTotalSecondsMonthToDate", 0)
			Me._sOSLunchMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchMonthToDate", 0)
			Me._sOSDinnerCountMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerCountMonthToDate", 0)
			Me._sOSDinnerTotalSecondsMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerTotalSecondsMonthToDate", 0)
			Me._sOSDinnerMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerMonthToDate", 0)
			Me._sOSLunchCountYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchCountYearToDate", 0)
			Me._sOSLunchTotalSecondsYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchTotalSecondsYearToDate", 0)
			Me._sOSLunchYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchYearToDate", 0)
			Me._sOSDinnerCountYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerCountYearToDate", 0)
			Me._sOSDinnerTotalSecondsYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerTotalSecondsYearToDate", 0)
			Me._sOSDinnerYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerYearToDate", 0)
			' Lunch period columns begin here. Each of the 36 period columns is looked up
			' separately, so a row may carry some periods and not others.
			Me._sOSLunchCountPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchCountPeriod1", 0)
			Me._sOSLunchTotalSecondsPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchTotalSecondsPeriod1", 0)
			Me._sOSLunchPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchPeriod1", 0)
			Me._sOSLunchCountPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchCountPeriod2", 0)
			Me._sOSLunchTotalSecondsPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchTotalSecondsPeriod2", 0)
			Me._sOSLunchPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchPeriod2", 0)
			Me._sOSLunchCountPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchCountPeriod3", 0)
			Me._sOSLunchTotalSecondsPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchTotalSecondsPeriod3", 0)
			Me._sOSLunchPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchPeriod3", 0)
			Me._sOSLunchCountPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchCountPeriod4", 0)
			Me._sOSLunchTotalSecondsPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchTotalSecondsPeriod4", 0)
			Me._sOSLunchPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchPeriod4", 0)
			Me._sOSLunchCountPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchCountPeriod5", 0)
			Me._sOSLunchTotalSecondsPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchTotalSecondsPeriod5", 0)
			Me._sOSLunchPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchPeriod5", 0)
			Me._sOSLunchCountPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchCountPeriod6", 0)
			Me._sOSLunchTotalSecondsPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchTotalSecondsPeriod6", 0)
			Me._sOSLunchPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSLunchPeriod6", 0)
			' Dinner period columns begin here, in the same order as the lunch ones.
			Me._sOSDinnerCountPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerCountPeriod1", 0)
			Me._sOSDinnerTotalSecondsPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerTotalSecondsPeriod1", 0)
			Me._sOSDinnerPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerPeriod1", 0)
			Me._sOSDinnerCountPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerCountPeriod2", 0)
			Me._sOSDinnerTotalSecondsPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerTotalSecondsPeriod2", 0)
			Me._sOSDinnerPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerPeriod2", 0)
			Me._sOSDinnerCountPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerCountPeriod3", 0)
			Me._sOSDinnerTotalSecondsPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerTotalSecondsPeriod3", 0)
			Me._sOSDinnerPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerPeriod3", 0)
			Me._sOSDinnerCountPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerCountPeriod4", 0)
			Me._sOSDinnerTotalSecondsPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerTotalSecondsPeriod4", 0)
			Me._sOSDinnerPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerPeriod4", 0)
			Me._sOSDinnerCountPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerCountPeriod5", 0)
			Me._sOSDinnerTotalSecondsPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerTotalSecondsPeriod5", 0)
			Me._sOSDinnerPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerPeriod5", 0)
			Me._sOSDinnerCountPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerCountPeriod6", 0)
			Me._sOSDinnerTotalSecondsPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerTotalSecondsPeriod6", 0)
			' The last column read. No event is raised, so listeners attached later see only the
			' changes that follow.
			Me._sOSDinnerPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SOSDinnerPeriod6", 0)
		End Sub

		''' <summary>
		''' Loads from a non-generic IDictionary. The key strings are the same ones Items writes,
		''' and the text fallback is String.Empty rather than Nothing.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)

			' String.Empty here, where the row constructor passes Nothing; code that tests these
			' strings for Nothing sees the two paths differently.
			Me._country = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
			' The keys match the strings Items writes, so a Dictionary taken from Items can be
			' passed here, since it implements IDictionary, and is looked up with the same key
			' strings.
			Me._state = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
			Me._area = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
			Me._entity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
			' ReportLevel's third argument is String.Empty, as with the other text fields on this
			' path.
			Me._reportLevel = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
			' The Decimal third argument stays 0, as on the row path; only the text arguments
			' differ between the two load paths.
			Me._sOSLunchCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchCount", 0)
			Me._sOSLunchTotalSeconds = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchTotalSeconds", 0)
			Me._sOSLunch = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunch", 0)
			Me._sOSDinnerCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerCount", 0)
			Me._sOSDinnerTotalSeconds = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerTotalSeconds", 0)
			Me._sOSDinner = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinner", 0)
			' Month-to-date keys start here, spelled exactly as the property names.
			Me._sOSLunchCountMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchCountMonthToDate", 0)
			Me._sOSLunchTotalSecondsMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchTotalSecondsMonthToDate", 0)
			Me._sOSLunchMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchMonthToDate", 0)
			Me._sOSDinnerCountMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerCountMonthToDate", 0)
			Me._sOSDinnerTotalSecondsMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerTotalSecondsMonthToDate", 0)
			Me._sOSDinnerMonthToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerMonthToDate", 0)
			Me._sOSLunchCountYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchCountYearToDate", 0)
			Me._sOSLunchTotalSecondsYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchTotalSecondsYearToDate", 0)
			Me._sOSLunchYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchYearToDate", 0)
			Me._sOSDinnerCountYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerCountYearToDate", 0)
			Me._sOSDinnerTotalSecondsYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerTotalSecondsYearToDate", 0)
			Me._sOSDinnerYearToDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerYearToDate", 0)
			' Lunch period keys start here. Each key is looked up on its own, so a sparse
			' dictionary leaves the missing periods at whatever the helper returns for them.
			Me._sOSLunchCountPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchCountPeriod1", 0)
			Me._sOSLunchTotalSecondsPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchTotalSecondsPeriod1", 0)
			Me._sOSLunchPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchPeriod1", 0)
			Me._sOSLunchCountPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchCountPeriod2", 0)
			Me._sOSLunchTotalSecondsPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchTotalSecondsPeriod2", 0)
			Me._sOSLunchPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchPeriod2", 0)
			Me._sOSLunchCountPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchCountPeriod3", 0)
			Me._sOSLunchTotalSecondsPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchTotalSecondsPeriod3", 0)
			Me._sOSLunchPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchPeriod3", 0)
			Me._sOSLunchCountPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchCountPeriod4", 0)
			Me._sOSLunchTotalSecondsPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchTotalSecondsPeriod4", 0)
			Me._sOSLunchPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchPeriod4", 0)
			Me._sOSLunchCountPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchCountPeriod5", 0)
			Me._sOSLunchTotalSecondsPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchTotalSecondsPeriod5", 0)
			Me._sOSLunchPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchPeriod5", 0)
			Me._sOSLunchCountPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchCountPeriod6", 0)
			Me._sOSLunchTotalSecondsPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchTotalSecondsPeriod6", 0)
			Me._sOSLunchPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSLunchPeriod6", 0)
			' Dinner period keys start here, in the same order as the Items entries.
			Me._sOSDinnerCountPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerCountPeriod1", 0)
			Me._sOSDinnerTotalSecondsPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerTotalSecondsPeriod1", 0)
			Me._sOSDinnerPeriod1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerPeriod1", 0)
			Me._sOSDinnerCountPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerCountPeriod2", 0)
			Me._sOSDinnerTotalSecondsPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerTotalSecondsPeriod2", 0)
			Me._sOSDinnerPeriod2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerPeriod2", 0)
			Me._sOSDinnerCountPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerCountPeriod3", 0)
			Me._sOSDinnerTotalSecondsPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerTotalSecondsPeriod3", 0)
			Me._sOSDinnerPeriod3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerPeriod3", 0)
			Me._sOSDinnerCountPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerCountPeriod4", 0)
			Me._sOSDinnerTotalSecondsPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerTotalSecondsPeriod4", 0)
			Me._sOSDinnerPeriod4 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerPeriod4", 0)
			Me._sOSDinnerCountPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerCountPeriod5", 0)
			Me._sOSDinnerTotalSecondsPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerTotalSecondsPeriod5", 0)
			Me._sOSDinnerPeriod5 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerPeriod5", 0)
			Me._sOSDinnerCountPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerCountPeriod6", 0)
			Me._sOSDinnerTotalSecondsPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerTotalSecondsPeriod6", 0)
			' The last key read. _items is still Nothing afterwards, so this constructor does not
			' prebuild the snapshot.
			Me._sOSDinnerPeriod6 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SOSDinnerPeriod6", 0)
		End Sub

		''' <summary>
		''' A lazily built snapshot keyed by property name. XmlIgnore keeps it out of XML
		''' serialization, which writes the properties themselves.
		''' </summary>
		<Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
			Get
				' Rebuilt only after a setter has cleared _items on a real change. The same
				' instance is returned on each read, so a caller that edits it changes what others
				' read until the next property change.
				If _items Is Nothing Then
					' The default Dictionary comparer is ordinal and case-sensitive, so
					' Items("country") finds nothing. Lookups must use the exact property-name
					' spelling.
					_items = New System.Collections.Generic.Dictionary(Of String, Object)
					' Dictionary.Add throws on a duplicate key, so a new property needs its own
					' key string. A Nothing string is stored as a Nothing value, not skipped.
					_items.Add("Country", _country)
					' State is added even when it is Nothing, so ContainsKey("State") is True on
					' every built snapshot. Test the value, not the key, to find an unset state.
					_items.Add("State", _state)
					_items.Add("Area", _area)
					_items.Add("Entity", _entity)
					' ReportLevel is the last text entry. The figure entries that follow all hold
					' boxed Decimal values.
					_items.Add("ReportLevel", _reportLevel)
					' Decimals are boxed into the dictionary as they stand at build time. Later
					' changes show only because the setters force a rebuild.
					_items.Add("SOSLunchCount", _sOSLunchCount)
					' Each figure is boxed as a Decimal. Reading it back needs CDec or DirectCast
					' to Decimal; DirectCast to Integer or Double on the boxed value throws
					' InvalidCastException.
					_items.Add("SOSLunchTotalSeconds", _sOSLunchTotalSeconds)
					_items.Add("SOSLunch", _sOSLunch)
					_items.Add("SOSDinnerCount", _sOSDinnerCount)
					_items.Add("SOSDinnerTotalSeconds", _sOSDinnerTotalSeconds)
					_items.Add("SOSDinner", _sOSDinner)
					' Month-to-date entries start here. Their keys are the same strings the
					' IDictionary constructor looks up.
					_items.Add("SOSLunchCountMonthToDate", _sOSLunchCountMonthToDate)
					_items.Add("SOSLunchTotalSecondsMonthToDate", _sOSLunchTotalSecondsMonthToDate)
					_items.Add("SOSLunchMonthToDate", _sOSLunchMonthToDate)
					_items.Add("SOSDinnerCountMonthToDate", _sOSDinnerCountMonthToDate)
					_items.Add("SOSDinnerTotalSecondsMonthToDate", _sOSDinnerTotalSecondsMonthToDate)
					_items.Add("SOSDinnerMonthToDate", _sOSDinnerMonthToDate)
					_items.Add("SOSLunchCountYearToDate", _sOSLunchCountYearToDate)
					_items.Add("SOSLunchTotalSecondsYearToDate", _sOSLunchTotalSecondsYearToDate)
					_items.Add("SOSLunchYearToDate", _sOSLunchYearToDate)
					_items.Add("SOSDinnerCountYearToDate", _sOSDinnerCountYearToDate)
					_items.Add("SOSDinnerTotalSecondsYearToDate", _sOSDinnerTotalSecondsYearToDate)
					_items.Add("SOSDinnerYearToDate", _sOSDinnerYearToDate)
					' Lunch period entries start here. A key can be built from the period number,
					' such as "SOSLunchCountPeriod" & 3.
					_items.Add("SOSLunchCountPeriod1", _sOSLunchCountPeriod1)
					_items.Add("SOSLunchTotalSecondsPeriod1", _sOSLunchTotalSecondsPeriod1)
					_items.Add("SOSLunchPeriod1", _sOSLunchPeriod1)
					_items.Add("SOSLunchCountPeriod2", _sOSLunchCountPeriod2)
					_items.Add("SOSLunchTotalSecondsPeriod2", _sOSLunchTotalSecondsPeriod2)
					_items.Add("SOSLunchPeriod2", _sOSLunchPeriod2)
					_items.Add("SOSLunchCountPeriod3", _sOSLunchCountPeriod3)
					_items.Add("SOSLunchTotalSecondsPeriod3", _sOSLunchTotalSecondsPeriod3)
					_items.Add("SOSLunchPeriod3", _sOSLunchPeriod3)
					_items.Add("SOSLunchCountPeriod4", _sOSLunchCountPeriod4)
					_items.Add("SOSLunchTotalSecondsPeriod4", _sOSLunchTotalSecondsPeriod4)
					_items.Add("SOSLunchPeriod4", _sOSLunchPeriod4)
					_items.Add("SOSLunchCountPeriod5", _sOSLunchCountPeriod5)
					_items.Add("SOSLunchTotalSecondsPeriod5", _sOSLunchTotalSecondsPeriod5)
					_items.Add("SOSLunchPeriod5", _sOSLunchPeriod5)
					_items.Add("SOSLunchCountPeriod6", _sOSLunchCountPeriod6)
					_items.Add("SOSLunchTotalSecondsPeriod6", _sOSLunchTotalSecondsPeriod6)
					_items.Add("SOSLunchPeriod6", _sOSLunchPeriod6)
					' Dinner period entries start here, after all six lunch periods.
					_items.Add("SOSDinnerCountPeriod1", _sOSDinnerCountPeriod1)
					_items.Add("SOSDinnerTotalSecondsPeriod1", _sOSDinnerTotalSecondsPeriod1)
					_items.Add("SOSDinnerPeriod1", _sOSDinnerPeriod1)
					_items.Add("SOSDinnerCountPeriod2", _sOSDinnerCountPeriod2)
					_items.Add("SOSDinnerTotalSecondsPeriod2", _sOSDinnerTotalSecondsPeriod2)
					_items.Add("SOSDinnerPeriod2", _sOSDinnerPeriod2)
					_items.Add("SOSDinnerCountPeriod3", _sOSDinnerCountPeriod3)
					_items.Add("SOSDinnerTotalSecondsPeriod3", _sOSDinnerTotalSecondsPeriod3)
					_items.Add("SOSDinnerPeriod3", _sOSDinnerPeriod3)
					_items.Add("SOSDinnerCountPeriod4", _sOSDinnerCountPeriod4)
					_items.Add("SOSDinnerTotalSecondsPeriod4", _sOSDinnerTotalSecondsPeriod4)
					_items.Add("SOSDinnerPeriod4", _sOSDinnerPeriod4)
					_items.Add("SOSDinnerCountPeriod5", _sOSDinnerCountPeriod5)
					_items.Add("SOSDinnerTotalSecondsPeriod5", _sOSDinnerTotalSecondsPeriod5)
					_items.Add("SOSDinnerPeriod5", _sOSDinnerPeriod5)
					_items.Add("SOSDinnerCountPeriod6", _sOSDinnerCountPeriod6)
					_items.Add("SOSDinnerTotalSecondsPeriod6", _sOSDinnerTotalSecondsPeriod6)
					' The last of 59 entries, five strings and 54 Decimals, so a freshly built
					' snapshot has a Count of 59.
					_items.Add("SOSDinnerPeriod6", _sOSDinnerPeriod6)
				End If
				' Returns the cached instance when present. Two reads with no change in between
				' give the same reference, and the second read does no work.
				Return _items
			End Get
		End Property

		''' <summary>
		''' Shared, so one instance serves every caller in the AppDomain. Nothing in this class
		''' resets it once built.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SpeedOfServiceReportLine

		''' <summary>
		''' Unlike New(), which leaves the text fields as Nothing, Empty reads String.Empty for
		''' them. Code that compares a line with Empty by value sees a different text state than a
		''' bare New() line.
		''' </summary>
		Public Shared ReadOnly Property Empty() As SpeedOfServiceReportLine
			Get
				' Built on first read and then shared. Every caller gets this same instance, so
				' assigning a property on Empty changes it for all later readers.
				If _empty Is Nothing Then
					' Runs the parameterless constructor, so every figure starts at 0 and every
					' text field at Nothing before the setters below run.
					Dim emptyInstance As New SpeedOfServiceReportLine
					With emptyInstance
						' Going through the setters rather than the fields moves the five strings
						' from Nothing to String.Empty, and each raises PropertyChanged. The
						' Decimal assignments below find 0 already stored, so they do nothing.
						.Country = String.Empty
						' Nothing to String.Empty passes the first clause of the State change
						' test. _state becomes String.Empty, and _items, still Nothing here, is
						' set to Nothing again.
						.State = String.Empty
						.Area = String.Empty
						.Entity = String.Empty
						' After this, all five text fields are String.Empty and five
						' PropertyChanged events have been raised on an instance no outside code
						' can reach yet.
						.ReportLevel = String.Empty
						' The literal 0 widens to Decimal 0 and equals the stored 0. This and
						' every following figure assignment raises no event and leaves _items as
						' it is.
						.SOSLunchCount = 0
						.SOSLunchTotalSeconds = 0
						.SOSLunch = 0
						.SOSDinnerCount = 0
						.SOSDinnerTotalSeconds = 0
						.SOSDinner = 0
						.SOSLunchCountMonthToDate = 0
						.SOSLunchTotalSecondsMonthToDate = 0
						.SOSLunchMonthToDate = 0
						.SOSDinnerCountMonthToDate = 0
						.SOSDinnerTotalSecondsMonthToDate = 0
						.SOSDinnerMonthToDate = 0
						.SOSLunchCountYearToDate = 0
						.SOSLunchTotalSecondsYearToDate = 0
						.SOSLunchYearToDate = 0
						.SOSDinnerCountYearToDate = 0
						.SOSDinnerTotalSecondsYearToDate = 0
						.SOSDinnerYearToDate = 0
						' These 36 period assignments have the same no-op effect. If a field
						' initialiser were changed from 0, these lines would still bring Empty
						' back to 0 through the setters.
						.SOSLunchCountPeriod1 = 0
						.SOSLunchTotalSecondsPeriod1 = 0
						.SOSLunchPeriod1 = 0
						.SOSLunchCountPeriod2 = 0
						.SOSLunchTotalSecondsPeriod2 = 0
						.SOSLunchPeriod2 = 0
						.SOSLunchCountPeriod3 = 0
						.SOSLunchTotalSecondsPeriod3 = 0
						.SOSLunchPeriod3 = 0
						.SOSLunchCountPeriod4 = 0
						.SOSLunchTotalSecondsPeriod4 = 0
						.SOSLunchPeriod4 = 0
						.SOSLunchCountPeriod5 = 0
						.SOSLunchTotalSecondsPeriod5 = 0
						.SOSLunchPeriod5 = 0
						.SOSLunchCountPeriod6 = 0
						.SOSLunchTotalSecondsPeriod6 = 0
						.SOSLunchPeriod6 = 0
						' The dinner period zeros follow in the same order as everywhere else in
						' the class.
						.SOSDinnerCountPeriod1 = 0
						.SOSDinnerTotalSecondsPeriod1 = 0
						.SOSDinnerPeriod1 = 0
						.SOSDinnerCountPeriod2 = 0
						.SOSDinnerTotalSecondsPeriod2 = 0
						.SOSDinnerPeriod2 = 0
						.SOSDinnerCountPeriod3 = 0
						.SOSDinnerTotalSecondsPeriod3 = 0
						.SOSDinnerPeriod3 = 0
						.SOSDinnerCountPeriod4 = 0
						.SOSDinnerTotalSecondsPeriod4 = 0
						.SOSDinnerPeriod4 = 0
						.SOSDinnerCountPeriod5 = 0
						.SOSDinnerTotalSecondsPeriod5 = 0
						.SOSDinnerPeriod5 = 0
						.SOSDinnerCountPeriod6 = 0
						.SOSDinnerTotalSecondsPeriod6 = 0
						.SOSDinnerPeriod6 = 0
					End With
					' The shared field is set only after all the setters have run. On one thread,
					' _empty is never seen half filled.
					_empty = emptyInstance
				End If
				' Returns the shared instance. Callers who want a blank line to edit should build
				' their own with New() rather than change this one.
				Return _empty
			End Get
		End Property

		''' <summary>
		''' Builds a new collection on each call, in the same order as the Items keys and the full
		''' constructor's parameters.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			' A new collection on each call, so a caller can change the returned collection
			' without affecting later calls.
			Dim propinfo As New PropertyInfoCollection
			' GetType names this class, not a subclass. The PropertyInfo objects come from
			' SpeedOfServiceReportLine, but because the properties are Overridable, reflection
			' calls on a subclass instance still run the override.
			Dim t As Type = GetType(SpeedOfServiceReportLine)
			' Type.GetProperty returns Nothing for a name that matches no public property. These
			' strings must be kept in step with any property rename.
			propinfo.Add(t.GetProperty("Country"))
			' The order matches the full constructor's parameters, so with zero-based indexes
			' State is index 1 and ReportLevel index 4.
			propinfo.Add(t.GetProperty("State"))
			propinfo.Add(t.GetProperty("Area"))
			propinfo.Add(t.GetProperty("Entity"))
			propinfo.Add(t.GetProperty("ReportLevel"))
			' The 54 figures take indexes 5 through 58, starting with SOSLunchCount at index 5.
			propinfo.Add(t.GetProperty("SOSLunchCount"))
			propinfo.Add(t.GetProperty("SOSLunchTotalSeconds"))
			propinfo.Add(t.GetProperty("SOSLunch"))
			propinfo.Add(t.GetProperty("SOSDinnerCount"))
			propinfo.Add(t.GetProperty("SOSDinnerTotalSeconds"))
			propinfo.Add(t.GetProperty("SOSDinner"))
			' The month-to-date lunch count is at index 11: five strings plus the six day figures
			' come before it.
			propinfo.Add(t.GetProperty("SOSLunchCountMonthToDate"))
			propinfo.Add(t.GetProperty("SOSLunchTotalSecondsMonthToDate"))
			propinfo.Add(t.GetProperty("SOSLunchMonthToDate"))
			propinfo.Add(t.GetProperty("SOSDinnerCountMonthToDate"))
			propinfo.Add(t.GetProperty("SOSDinnerTotalSecondsMonthToDate"))
			propinfo.Add(t.GetProperty("SOSDinnerMonthToDate"))
			' The year-to-date lunch count is at index 17.
			propinfo.Add(t.GetProperty("SOSLunchCountYearToDate"))
			propinfo.Add(t.GetProperty("SOSLunchTotalSecondsYearToDate"))
			propinfo.Add(t.GetProperty("SOSLunchYearToDate"))
			propinfo.Add(t.GetProperty("SOSDinnerCountYearToDate"))
			propinfo.Add(t.GetProperty("SOSDinnerTotalSecondsYearToDate"))
			propinfo.Add(t.GetProperty("SOSDinnerYearToDate"))
			' The lunch period 1 count is at index 23: five strings plus 18 day, month and year
			' figures.
			propinfo.Add(t.GetProperty("SOSLunchCountPeriod1"))
			propinfo.Add(t.GetProperty("SOSLunchTotalSecondsPeriod1"))
			propinfo.Add(t.GetProperty("SOSLunchPeriod1"))
			propinfo.Add(t.GetProperty("SOSLunchCountPeriod2"))
			propinfo.Add(t.GetProperty("SOSLunchTotalSecondsPeriod2"))
			propinfo.Add(t.GetProperty("SOSLunchPeriod2"))
			propinfo.Add(t.GetProperty("SOSLunchCountPeriod3"))
			propinfo.Add(t.GetProperty("SOSLunchTotalSecondsPeriod3"))
			propinfo.Add(t.GetProperty("SOSLunchPeriod3"))
			propinfo.Add(t.GetProperty("SOSLunchCountPeriod4"))
			propinfo.Add(t.GetProperty("SOSLunchTotalSecondsPeriod4"))
			propinfo.Add(t.GetProperty("SOSLunchPeriod4"))
			propinfo.Add(t.GetProperty("SOSLunchCountPeriod5"))
			propinfo.Add(t.GetProperty("SOSLunchTotalSecondsPeriod5"))
			propinfo.Add(t.GetProperty("SOSLunchPeriod5"))
			propinfo.Add(t.GetProperty("SOSLunchCountPeriod6"))
			propinfo.Add(t.GetProperty("SOSLunchTotalSecondsPeriod6"))
			propinfo.Add(t.GetProperty("SOSLunchPeriod6"))
			' The dinner period 1 count is at index 41, after the 18 lunch period entries.
			propinfo.Add(t.GetProperty("SOSDinnerCountPeriod1"))
			propinfo.Add(t.GetProperty("SOSDinnerTotalSecondsPeriod1"))
			propinfo.Add(t.GetProperty("SOSDinnerPeriod1"))
			propinfo.Add(t.GetProperty("SOSDinnerCountPeriod2"))
			propinfo.Add(t.GetProperty("SOSDinnerTotalSecondsPeriod2"))
			propinfo.Add(t.GetProperty("SOSDinnerPeriod2"))
			propinfo.Add(t.GetProperty("SOSDinnerCountPeriod3"))
			propinfo.Add(t.GetProperty("SOSDinnerTotalSecondsPeriod3"))
			propinfo.Add(t.GetProperty("SOSDinnerPeriod3"))
			propinfo.Add(t.GetProperty("SOSDinnerCountPeriod4"))
			propinfo.Add(t.GetProperty("SOSDinnerTotalSecondsPeriod4"))
			propinfo.Add(t.GetProperty("SOSDinnerPeriod4"))
			propinfo.Add(t.GetProperty("SOSDinnerCountPeriod5"))
			propinfo.Add(t.GetProperty("SOSDinnerTotalSecondsPeriod5"))
			propinfo.Add(t.GetProperty("SOSDinnerPeriod5"))
			propinfo.Add(t.GetProperty("SOSDinnerCountPeriod6"))
			propinfo.Add(t.GetProperty("SOSDinnerTotalSecondsPeriod6"))
			' Index 58, the last entry. Every name here matches a property declared above, giving
			' 59 entries in all.
			propinfo.Add(t.GetProperty("SOSDinnerPeriod6"))
			' The caller receives the collection it owns. Nothing is cached, so each call pays for
			' 59 reflection lookups.
			Return propinfo
		End Function

		''' <summary>
		''' Gives readers the same properties, in the same order, as PropertyInformation, and a new
		''' collection each call.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			' Delegates to PropertyInformation, so any change to that list or its order reaches
			' readers too. There is no separate reader list to keep up to date.
			Return PropertyInformation()
		End Function

#End Region

	End Class
End Namespace
