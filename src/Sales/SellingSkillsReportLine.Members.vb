Option Strict On

Imports System.Collections.Generic
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Sales
   <Serializable()> Partial Public Class SellingSkillsReportLine
      Inherits EntityBase


      ' ************************************************************************************************
      ' * Fields
      ' ************************************************************************************************

      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _country As String
      ''' <summary>
      ''' Each field here, together with _country above, shares one name across six places: its
      ''' property, a constructor parameter, a DataRow column, a dictionary key, an Items entry and
      ''' a PropertyInformation entry. Every one of those names is a hand-written string the
      ''' compiler does not check. Renaming or adding a field means editing all six places plus the
      ''' OnPropertyChanged string in its setter.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _state As String
      ''' <summary>
      ''' After New() this field is Nothing. Only the Empty property and the dictionary constructor
      ''' put String.Empty into it; the DataRow constructor can leave it Nothing. A test written as
      ''' Area = "" therefore misses some lines that String.IsNullOrEmpty would catch.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _area As String
      ''' <summary>
      ''' No code in this class trims or normalises text. A value read as "West " with a trailing
      ''' space stays different from "West". Assigning one over the other through the setter counts
      ''' as a change and raises a notification.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
      ''' <summary>
      ''' Held as free text. Nothing here limits it to a fixed set of values or checks it against
      ''' Country, State, Area or Entity, so any string is accepted and passed into Items.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportLevel As String
      ''' <summary>
      ''' The = 0 initializer runs in every constructor before the constructor body. Only New()
      ''' keeps it, and there it is the value that the first setter call compares against. Nothing
      ''' in the setters rejects negative numbers.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_Base As Decimal = 0
      ''' <summary>
      ''' The four day quantities Base, Chips, Drinks and Extras are independent fields. Qty_Chips
      ''' may exceed Qty_Base, for example 40 against 30, and no total across the four is stored or
      ''' checked.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_Chips As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_Drinks As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_Extras As Decimal = 0
      ''' <summary>
      ''' Month-to-date values are stored as given, not accumulated. Raising Qty_Base from 10 to 12
      ''' leaves Qty_BaseMonthToDate where it was. A caller that changes a day quantity must also
      ''' set the running totals if they are meant to agree.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_BaseMonthToDate As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ChipsMonthToDate As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_DrinksMonthToDate As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ExtrasMonthToDate As Decimal = 0
      ''' <summary>
      ''' No code compares year-to-date with month-to-date. A line with Qty_BaseYearToDate at 50 and
      ''' Qty_BaseMonthToDate at 80 is held and reported through Items without any complaint.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_BaseYearToDate As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ChipsYearToDate As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_DrinksYearToDate As Decimal = 0
      ''' <summary>
      ''' This ends the twelve non-period quantities: four kinds times three spans (day,
      ''' month-to-date, year-to-date). They fill the first twelve Decimal positions of the
      ''' positional constructor in this same order.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ExtrasYearToDate As Decimal = 0
      ''' <summary>
      ''' Six numbered periods for each of Base, Chips, Drinks and Extras. Nothing in this class
      ''' relates the period quantities to the day, month-to-date or year-to-date quantities, or to
      ''' one another.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_BasePeriod1 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_BasePeriod2 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_BasePeriod3 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_BasePeriod4 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_BasePeriod5 As Decimal = 0
      ''' <summary>
      ''' Each kind stops at six periods. Adding a seventh period would mean seven new fields: four
      ''' quantities for Base, Chips, Drinks and Extras, and three percentages for Chips, Drinks and
      ''' Extras.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_BasePeriod6 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ChipsPeriod1 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ChipsPeriod2 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ChipsPeriod3 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ChipsPeriod4 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ChipsPeriod5 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ChipsPeriod6 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_DrinksPeriod1 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_DrinksPeriod2 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_DrinksPeriod3 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_DrinksPeriod4 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_DrinksPeriod5 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_DrinksPeriod6 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ExtrasPeriod1 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ExtrasPeriod2 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ExtrasPeriod3 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ExtrasPeriod4 As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ExtrasPeriod5 As Decimal = 0
      ''' <summary>
      ''' This closes the 36 quantity fields: 12 for the day, month-to-date and year-to-date spans,
      ''' plus 24 for four kinds over six periods. In the positional constructor they come before
      ''' any percentage.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qty_ExtrasPeriod6 As Decimal = 0
      ''' <summary>
      ''' Percentages are stored as given. No code here derives them from the quantities, and no
      ''' Qty_ setter touches a _Perc field. With Qty_Base at 100, raising Qty_Chips from 30 to 40
      ''' leaves Chips_Perc at whatever value it was loaded with.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _chips_Perc As Decimal = 0
      ''' <summary>
      ''' Only Chips, Drinks and Extras have percentage fields; Base has quantities but no
      ''' percentage in any span. Each percentage group therefore has three entries where the
      ''' matching quantity group has four.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinks_Perc As Decimal = 0
      ''' <summary>
      ''' Nothing here fixes whether a percentage is stored as a fraction or as a whole percent.
      ''' 0.25 and 25 are both kept exactly as given, so the scale is whatever the source row or
      ''' caller supplied.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extras_Perc As Decimal = 0
      ''' <summary>
      ''' The month-to-date percentages are named with the span before _Perc
      ''' (ChipsMonthToDate_Perc). The quantities use the reverse pattern, with the kind after Qty_,
      ''' so names cannot be built from one template.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _chipsMonthToDate_Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinksMonthToDate_Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extrasMonthToDate_Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _chipsYearToDate_Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinksYearToDate_Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extrasYearToDate_Perc As Decimal = 0
      ''' <summary>
      ''' Six period percentages per add-on kind, numbered like the period quantities. Each is read,
      ''' stored and cached independently of the matching Qty_ field.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _chipsPeriod1Perc As Decimal = 0
      ''' <summary>
      ''' Period percentage names have no underscore before Perc, unlike Chips_Perc and
      ''' ChipsMonthToDate_Perc. The key looked up in a row or dictionary is ChipsPeriod2Perc
      ''' exactly, so a source column spelt ChipsPeriod2_Perc is not the one read.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _chipsPeriod2Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _chipsPeriod3Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _chipsPeriod4Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _chipsPeriod5Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _chipsPeriod6Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinksPeriod1Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinksPeriod2Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinksPeriod3Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinksPeriod4Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinksPeriod5Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _drinksPeriod6Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extrasPeriod1Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extrasPeriod2Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extrasPeriod3Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extrasPeriod4Perc As Decimal = 0
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extrasPeriod5Perc As Decimal = 0
      ''' <summary>
      ''' This closes the 27 percentage fields: nine for the day and running spans and eighteen for
      ''' the periods. Added to the 36 quantities, they make the 63 Decimal parameters of the
      ''' positional constructor.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extrasPeriod6Perc As Decimal = 0
      ''' <summary>
      ''' Filled lazily by Empty. As a Shared field it holds one instance per application domain.
      ''' </summary>
      <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SellingSkillsReportLine
      ''' <summary>
      ''' Cache behind Items. Nothing means the next read of Items rebuilds it from the fields.
      ''' Every setter that changes a value sets it back to Nothing; constructors leave it Nothing.
      ''' </summary>
      Private _items As Dictionary(Of String, Object)


      ' ************************************************************************************************
      ' * Properties
      ' ************************************************************************************************

      Public Overridable Property Country() As String
         Get
            ' Returns the field directly with no default. A caller can get Nothing after New() or
            ' the DataRow constructor, and String.Empty after the Empty property. Use
            ' String.IsNullOrEmpty where both should mean blank.
            Return _country
         End Get
         Set(ByVal value As String)
            ' The clauses are ordered so that _country.Equals is reached only when both _country
            ' and value are non-null. Nothing to text is caught by the first clause and text to
            ' Nothing by the last. Nothing to Nothing matches no clause, so it raises nothing.
            ' String.Equals here is ordinal and case-sensitive, so "AB" replaced by "Ab" counts as
            ' a change, and so does String.Empty replacing Nothing.
            If _country Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _country.Equals(value)) OrElse (value Is Nothing AndAlso Not _country Is Nothing) Then
               ' The field is written before OnPropertyChanged, so anything reading Country during
               ' the notification sees the new value.
               _country = value
               ' The name passed must match the property name exactly. The compiler does not check
               ' this string, so a misspelt name still builds.
               ' The cache is dropped before OnPropertyChanged, so anything that reads Items during
               ' that call gets a dictionary rebuilt from the current fields.
               _items = Nothing
               OnPropertyChanged("Country")
            End If
         End Set
      End Property
      ''' <summary>
      ''' Overridable, but every constructor writes _state without calling this setter. An
      ''' override's extra work therefore runs only for assignments made after construction, and for
      ''' those made by the Empty property.
      ''' </summary>
      Public Overridable Property State() As String
         Get
            Return _state
         End Get
         Set(ByVal value As String)
            ' Same null-safe ordering as Country: Equals is reached only when both sides are
            ' non-null, and the comparison is case-sensitive.
            If _state Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _state.Equals(value)) OrElse (value Is Nothing AndAlso Not _state Is Nothing) Then
               _state = value
               ' Dropping the cache means the next Items read rebuilds all 68 entries, even though
               ' only State changed. Several setter calls in a row still cost just one rebuild,
               ' made at the next read of Items.
               _items = Nothing
               ' This string must stay "State" so it matches the property, the constructors'
               ' lookup keys and the Items key. If the property is renamed and this string is not,
               ' notifications name a property that no longer exists.
               OnPropertyChanged("State")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The Area, Entity and ReportLevel setters have the same shape as State's; only the field
      ''' and the name string differ. A copied setter has to change both, or it will write one field
      ''' and announce another.
      ''' </summary>
      Public Overridable Property Area() As String
         Get
            Return _area
         End Get
         Set(ByVal value As String)
            ' Same null-safe, case-sensitive test as Country.
            If _area Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _area.Equals(value)) OrElse (value Is Nothing AndAlso Not _area Is Nothing) Then
               ' Reached only on a real change, such as "East" to "EAST" or Nothing to "East".
               ' Assigning "East" over "East" skips this block, so the field, the cache and any
               ' listeners are left alone.
               _area = value
               _items = Nothing
               OnPropertyChanged("Area")
            End If
         End Set
      End Property
      Public Overridable Property Entity() As String
         Get
            Return _entity
         End Get
         Set(ByVal value As String)
            ' Same null-safe, case-sensitive test as Country.
            If _entity Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso Not _entity Is Nothing) Then
               _entity = value
               _items = Nothing
               OnPropertyChanged("Entity")
            End If
         End Set
      End Property
      Public Overridable Property ReportLevel() As String
         Get
            Return _reportLevel
         End Get
         Set(ByVal value As String)
            ' Same null-safe, case-sensitive test as Country.
            If _reportLevel Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _reportLevel.Equals(value)) OrElse (value Is Nothing AndAlso Not _reportLevel Is Nothing) Then
               _reportLevel = value
               _items = Nothing
               ' ReportLevel is the fifth and last text property. In the constructors, Items and
               ' PropertyInformation it sits just before Qty_Base, where the positional
               ' constructor switches from String to Decimal parameters.
               OnPropertyChanged("ReportLevel")
            End If
         End Set
      End Property
      ''' <summary>
      ''' A Decimal property cannot hold Nothing. In Visual Basic, Nothing assigned to it converts
      ''' to 0 before the setter runs, so Qty_Base = Nothing behaves exactly like Qty_Base = 0.
      ''' </summary>
      Public Overridable Property Qty_Base() As Decimal
         Get
            ' ToString on the value shows the stored scale. 2.5 and 2.50 therefore display
            ' differently even though the setter treats them as one value, so format explicitly
            ' where the text must be uniform.
            Return _qty_Base
         End Get
         Set(ByVal value As Decimal)
            ' A boxed Decimal is never Nothing, so the first and last clauses can never hold and
            ' the test comes down to Not _qty_Base.Equals(value). Decimal.Equals compares numeric
            ' value and ignores scale. With 2.5 stored, assigning 2.50 counts as no change: the
            ' field keeps 2.5, no notification is raised and the Items cache survives.
            If CObj(_qty_Base) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_Base.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_Base) Is Nothing) Then
               ' Reached only when Decimal.Equals reports a different value, so a change of scale
               ' alone never gets here.
               _qty_Base = value
               ' Clears the Items cache so the next read reports the new quantity.
               _items = Nothing
               OnPropertyChanged("Qty_Base")
            End If
         End Set
      End Property
      ''' <summary>
      ''' Nothing in this setter rejects negative values or checks Qty_Chips against Qty_Base. A
      ''' value of -3 is stored and notified like any other change.
      ''' </summary>
      Public Overridable Property Qty_Chips() As Decimal
         Get
            Return _qty_Chips
         End Get
         Set(ByVal value As Decimal)
            ' Trace with 4 stored and 5 assigned. CObj(4) is a boxed Decimal, not Nothing, so the
            ' first clause is False. The second clause gives Not 4.Equals(5), which is True, so
            ' the block runs. The third clause is never evaluated because OrElse has already
            ' succeeded.
            If CObj(_qty_Chips) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_Chips.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_Chips) Is Nothing) Then
               _qty_Chips = value
               _items = Nothing
               OnPropertyChanged("Qty_Chips")
            End If
         End Set
      End Property
      Public Overridable Property Qty_Drinks() As Decimal
         Get
            Return _qty_Drinks
         End Get
         Set(ByVal value As Decimal)
            ' With 0 stored, assigning 0.00 compares equal under Decimal.Equals and the block is
            ' skipped. Assigning 0.01 differs, so it is stored and notified.
            If CObj(_qty_Drinks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_Drinks.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_Drinks) Is Nothing) Then
               _qty_Drinks = value
               _items = Nothing
               OnPropertyChanged("Qty_Drinks")
            End If
         End Set
      End Property
      ''' <summary>
      ''' Qty_Extras is the last day quantity. Every later quantity belongs to the month-to-date,
      ''' year-to-date or period groups and repeats the same Base, Chips, Drinks, Extras order.
      ''' </summary>
      Public Overridable Property Qty_Extras() As Decimal
         Get
            Return _qty_Extras
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_Extras) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_Extras.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_Extras) Is Nothing) Then
               _qty_Extras = value
               ' The cache is per instance. Clearing it here leaves the _items of every other line
               ' untouched, including the shared instance returned by the Empty property.
               _items = Nothing
               OnPropertyChanged("Qty_Extras")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The month-to-date quantities use the same Decimal change test as Qty_Base: equal values of
      ''' different scale are ignored.
      ''' </summary>
      Public Overridable Property Qty_BaseMonthToDate() As Decimal
         Get
            Return _qty_BaseMonthToDate
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_BaseMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_BaseMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_BaseMonthToDate) Is Nothing) Then
               _qty_BaseMonthToDate = value
               _items = Nothing
               ' Each month-to-date setter notifies only its own name. No notification for the
               ' matching day or year-to-date property is raised with it, and their fields keep
               ' their values.
               OnPropertyChanged("Qty_BaseMonthToDate")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The same Decimal change test and the same write, clear-cache, notify order apply here.
      ''' Only the field and the name string differ from Qty_BaseMonthToDate.
      ''' </summary>
      Public Overridable Property Qty_ChipsMonthToDate() As Decimal
         Get
            Return _qty_ChipsMonthToDate
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ChipsMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ChipsMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ChipsMonthToDate) Is Nothing) Then
               _qty_ChipsMonthToDate = value
               _items = Nothing
               OnPropertyChanged("Qty_ChipsMonthToDate")
            End If
         End Set
      End Property
      Public Overridable Property Qty_DrinksMonthToDate() As Decimal
         Get
            Return _qty_DrinksMonthToDate
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_DrinksMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_DrinksMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_DrinksMonthToDate) Is Nothing) Then
               _qty_DrinksMonthToDate = value
               _items = Nothing
               OnPropertyChanged("Qty_DrinksMonthToDate")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ExtrasMonthToDate() As Decimal
         Get
            Return _qty_ExtrasMonthToDate
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ExtrasMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ExtrasMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ExtrasMonthToDate) Is Nothing) Then
               _qty_ExtrasMonthToDate = value
               _items = Nothing
               OnPropertyChanged("Qty_ExtrasMonthToDate")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The year-to-date quantities follow the same rules as the month-to-date ones. Setting one
      ''' never updates the day or month-to-date fields.
      ''' </summary>
      Public Overridable Property Qty_BaseYearToDate() As Decimal
         Get
            Return _qty_BaseYearToDate
         End Get
         Set(ByVal value As Decimal)
            ' A year-to-date value lower than its month-to-date value, or lower than the day
            ' value, passes this test like any other number. The only question asked is whether
            ' the Decimal differs from the stored one.
            If CObj(_qty_BaseYearToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_BaseYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_BaseYearToDate) Is Nothing) Then
               _qty_BaseYearToDate = value
               _items = Nothing
               OnPropertyChanged("Qty_BaseYearToDate")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ChipsYearToDate() As Decimal
         Get
            Return _qty_ChipsYearToDate
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ChipsYearToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ChipsYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ChipsYearToDate) Is Nothing) Then
               _qty_ChipsYearToDate = value
               _items = Nothing
               OnPropertyChanged("Qty_ChipsYearToDate")
            End If
         End Set
      End Property
      Public Overridable Property Qty_DrinksYearToDate() As Decimal
         Get
            Return _qty_DrinksYearToDate
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_DrinksYearToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_DrinksYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_DrinksYearToDate) Is Nothing) Then
               _qty_DrinksYearToDate = value
               _items = Nothing
               OnPropertyChanged("Qty_DrinksYearToDate")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ExtrasYearToDate() As Decimal
         Get
            Return _qty_ExtrasYearToDate
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ExtrasYearToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ExtrasYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ExtrasYearToDate) Is Nothing) Then
               _qty_ExtrasYearToDate = value
               _items = Nothing
               OnPropertyChanged("Qty_ExtrasYearToDate")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The period quantities follow the same setter rules. Each period is set independently, with
      ''' no check against the other five.
      ''' </summary>
      Public Overridable Property Qty_BasePeriod1() As Decimal
         Get
            Return _qty_BasePeriod1
         End Get
         Set(ByVal value As Decimal)
            ' Trace with 10 stored. Assigning 10.0 is skipped as equal. Assigning 12 stores 12,
            ' clears the cache and notifies Qty_BasePeriod1 alone; Qty_BasePeriod2 to
            ' Qty_BasePeriod6 keep their values and raise nothing.
            If CObj(_qty_BasePeriod1) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_BasePeriod1.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_BasePeriod1) Is Nothing) Then
               _qty_BasePeriod1 = value
               _items = Nothing
               OnPropertyChanged("Qty_BasePeriod1")
            End If
         End Set
      End Property
      ''' <summary>
      ''' Storing a new period value never moves the old value into a neighbouring period. The six
      ''' Base period fields change only through their own setters or the constructors.
      ''' </summary>
      Public Overridable Property Qty_BasePeriod2() As Decimal
         Get
            Return _qty_BasePeriod2
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_BasePeriod2) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_BasePeriod2.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_BasePeriod2) Is Nothing) Then
               _qty_BasePeriod2 = value
               _items = Nothing
               OnPropertyChanged("Qty_BasePeriod2")
            End If
         End Set
      End Property
      Public Overridable Property Qty_BasePeriod3() As Decimal
         Get
            Return _qty_BasePeriod3
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_BasePeriod3) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_BasePeriod3.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_BasePeriod3) Is Nothing) Then
               _qty_BasePeriod3 = value
               _items = Nothing
               OnPropertyChanged("Qty_BasePeriod3")
            End If
         End Set
      End Property
      Public Overridable Property Qty_BasePeriod4() As Decimal
         Get
            Return _qty_BasePeriod4
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_BasePeriod4) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_BasePeriod4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_BasePeriod4) Is Nothing) Then
               _qty_BasePeriod4 = value
               _items = Nothing
               OnPropertyChanged("Qty_BasePeriod4")
            End If
         End Set
      End Property
      Public Overridable Property Qty_BasePeriod5() As Decimal
         Get
            Return _qty_BasePeriod5
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_BasePeriod5) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_BasePeriod5.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_BasePeriod5) Is Nothing) Then
               _qty_BasePeriod5 = value
               _items = Nothing
               OnPropertyChanged("Qty_BasePeriod5")
            End If
         End Set
      End Property
      ''' <summary>
      ''' Qty_BasePeriod6 is the last Base period. In every ordered list in this class, the entry
      ''' after it is Qty_ChipsPeriod1, not a seventh Base period.
      ''' </summary>
      Public Overridable Property Qty_BasePeriod6() As Decimal
         Get
            Return _qty_BasePeriod6
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_BasePeriod6) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_BasePeriod6.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_BasePeriod6) Is Nothing) Then
               _qty_BasePeriod6 = value
               _items = Nothing
               OnPropertyChanged("Qty_BasePeriod6")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ChipsPeriod1() As Decimal
         Get
            Return _qty_ChipsPeriod1
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ChipsPeriod1) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ChipsPeriod1.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ChipsPeriod1) Is Nothing) Then
               _qty_ChipsPeriod1 = value
               _items = Nothing
               OnPropertyChanged("Qty_ChipsPeriod1")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ChipsPeriod2() As Decimal
         Get
            Return _qty_ChipsPeriod2
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ChipsPeriod2) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ChipsPeriod2.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ChipsPeriod2) Is Nothing) Then
               _qty_ChipsPeriod2 = value
               _items = Nothing
               OnPropertyChanged("Qty_ChipsPeriod2")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ChipsPeriod3() As Decimal
         Get
            Return _qty_ChipsPeriod3
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ChipsPeriod3) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ChipsPeriod3.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ChipsPeriod3) Is Nothing) Then
               _qty_ChipsPeriod3 = value
               _items = Nothing
               OnPropertyChanged("Qty_ChipsPeriod3")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ChipsPeriod4() As Decimal
         Get
            Return _qty_ChipsPeriod4
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ChipsPeriod4) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ChipsPeriod4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ChipsPeriod4) Is Nothing) Then
               _qty_ChipsPeriod4 = value
               _items = Nothing
               OnPropertyChanged("Qty_ChipsPeriod4")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ChipsPeriod5() As Decimal
         Get
            Return _qty_ChipsPeriod5
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ChipsPeriod5) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ChipsPeriod5.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ChipsPeriod5) Is Nothing) Then
               _qty_ChipsPeriod5 = value
               _items = Nothing
               OnPropertyChanged("Qty_ChipsPeriod5")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ChipsPeriod6() As Decimal
         Get
            Return _qty_ChipsPeriod6
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ChipsPeriod6) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ChipsPeriod6.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ChipsPeriod6) Is Nothing) Then
               _qty_ChipsPeriod6 = value
               _items = Nothing
               OnPropertyChanged("Qty_ChipsPeriod6")
            End If
         End Set
      End Property
      Public Overridable Property Qty_DrinksPeriod1() As Decimal
         Get
            Return _qty_DrinksPeriod1
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_DrinksPeriod1) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_DrinksPeriod1.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_DrinksPeriod1) Is Nothing) Then
               _qty_DrinksPeriod1 = value
               _items = Nothing
               OnPropertyChanged("Qty_DrinksPeriod1")
            End If
         End Set
      End Property
      Public Overridable Property Qty_DrinksPeriod2() As Decimal
         Get
            Return _qty_DrinksPeriod2
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_DrinksPeriod2) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_DrinksPeriod2.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_DrinksPeriod2) Is Nothing) Then
               _qty_DrinksPeriod2 = value
               _items = Nothing
               OnPropertyChanged("Qty_DrinksPeriod2")
            End If
         End Set
      End Property
      Public Overridable Property Qty_DrinksPeriod3() As Decimal
         Get
            Return _qty_DrinksPeriod3
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_DrinksPeriod3) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_DrinksPeriod3.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_DrinksPeriod3) Is Nothing) Then
               _qty_DrinksPeriod3 = value
               _items = Nothing
               OnPropertyChanged("Qty_DrinksPeriod3")
            End If
         End Set
      End Property
      Public Overridable Property Qty_DrinksPeriod4() As Decimal
         Get
            Return _qty_DrinksPeriod4
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_DrinksPeriod4) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_DrinksPeriod4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_DrinksPeriod4) Is Nothing) Then
               _qty_DrinksPeriod4 = value
               _items = Nothing
               OnPropertyChanged("Qty_DrinksPeriod4")
            End If
         End Set
      End Property
      Public Overridable Property Qty_DrinksPeriod5() As Decimal
         Get
            Return _qty_DrinksPeriod5
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_DrinksPeriod5) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_DrinksPeriod5.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_DrinksPeriod5) Is Nothing) Then
               _qty_DrinksPeriod5 = value
               _items = Nothing
               OnPropertyChanged("Qty_DrinksPeriod5")
            End If
         End Set
      End Property
      Public Overridable Property Qty_DrinksPeriod6() As Decimal
         Get
            Return _qty_DrinksPeriod6
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_DrinksPeriod6) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_DrinksPeriod6.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_DrinksPeriod6) Is Nothing) Then
               _qty_DrinksPeriod6 = value
               _items = Nothing
               OnPropertyChanged("Qty_DrinksPeriod6")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ExtrasPeriod1() As Decimal
         Get
            Return _qty_ExtrasPeriod1
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ExtrasPeriod1) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ExtrasPeriod1.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ExtrasPeriod1) Is Nothing) Then
               _qty_ExtrasPeriod1 = value
               _items = Nothing
               OnPropertyChanged("Qty_ExtrasPeriod1")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ExtrasPeriod2() As Decimal
         Get
            Return _qty_ExtrasPeriod2
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ExtrasPeriod2) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ExtrasPeriod2.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ExtrasPeriod2) Is Nothing) Then
               _qty_ExtrasPeriod2 = value
               _items = Nothing
               OnPropertyChanged("Qty_ExtrasPeriod2")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ExtrasPeriod3() As Decimal
         Get
            Return _qty_ExtrasPeriod3
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ExtrasPeriod3) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ExtrasPeriod3.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ExtrasPeriod3) Is Nothing) Then
               _qty_ExtrasPeriod3 = value
               _items = Nothing
               OnPropertyChanged("Qty_ExtrasPeriod3")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ExtrasPeriod4() As Decimal
         Get
            Return _qty_ExtrasPeriod4
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ExtrasPeriod4) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ExtrasPeriod4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ExtrasPeriod4) Is Nothing) Then
               _qty_ExtrasPeriod4 = value
               _items = Nothing
               OnPropertyChanged("Qty_ExtrasPeriod4")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ExtrasPeriod5() As Decimal
         Get
            Return _qty_ExtrasPeriod5
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ExtrasPeriod5) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ExtrasPeriod5.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ExtrasPeriod5) Is Nothing) Then
               _qty_ExtrasPeriod5 = value
               _items = Nothing
               OnPropertyChanged("Qty_ExtrasPeriod5")
            End If
         End Set
      End Property
      Public Overridable Property Qty_ExtrasPeriod6() As Decimal
         Get
            Return _qty_ExtrasPeriod6
         End Get
         Set(ByVal value As Decimal)
            If CObj(_qty_ExtrasPeriod6) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _qty_ExtrasPeriod6.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_qty_ExtrasPeriod6) Is Nothing) Then
               _qty_ExtrasPeriod6 = value
               _items = Nothing
               OnPropertyChanged("Qty_ExtrasPeriod6")
            End If
         End Set
      End Property
      ''' <summary>
      ''' Same Decimal test as the quantities: 0.5 and 0.50 compare equal, so assigning one over the
      ''' other raises nothing.
      ''' </summary>
      Public Overridable Property Chips_Perc() As Decimal
         Get
            ' Returned as stored. A 0 here cannot be told apart from a line that never had a
            ' value, since New() starts at 0 and both loading constructors pass 0 as their default
            ' argument.
            Return _chips_Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_chips_Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _chips_Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_chips_Perc) Is Nothing) Then
               _chips_Perc = value
               _items = Nothing
               ' This notifies Chips_Perc only. Listeners on Qty_Chips or Qty_Base are not told,
               ' because the two values are unrelated in this class.
               OnPropertyChanged("Chips_Perc")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The three day percentages share the Chips_Perc setter rules. None of them reads the
      ''' quantities, so setting Drinks_Perc to 40 with Qty_Drinks at 0 is accepted.
      ''' </summary>
      Public Overridable Property Drinks_Perc() As Decimal
         Get
            Return _drinks_Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_drinks_Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _drinks_Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_drinks_Perc) Is Nothing) Then
               _drinks_Perc = value
               _items = Nothing
               OnPropertyChanged("Drinks_Perc")
            End If
         End Set
      End Property
      Public Overridable Property Extras_Perc() As Decimal
         Get
            Return _extras_Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_extras_Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _extras_Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_extras_Perc) Is Nothing) Then
               _extras_Perc = value
               _items = Nothing
               OnPropertyChanged("Extras_Perc")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The month-to-date percentages follow the same setter rules as Chips_Perc.
      ''' </summary>
      Public Overridable Property ChipsMonthToDate_Perc() As Decimal
         Get
            Return _chipsMonthToDate_Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_chipsMonthToDate_Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _chipsMonthToDate_Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_chipsMonthToDate_Perc) Is Nothing) Then
               _chipsMonthToDate_Perc = value
               _items = Nothing
               ' The string copies the property name exactly, with MonthToDate before _Perc.
               ' Writing "Chips_PercMonthToDate" or "ChipsMonthToDatePerc" would still build but
               ' would name no property.
               OnPropertyChanged("ChipsMonthToDate_Perc")
            End If
         End Set
      End Property
      Public Overridable Property DrinksMonthToDate_Perc() As Decimal
         Get
            Return _drinksMonthToDate_Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_drinksMonthToDate_Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _drinksMonthToDate_Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_drinksMonthToDate_Perc) Is Nothing) Then
               _drinksMonthToDate_Perc = value
               _items = Nothing
               OnPropertyChanged("DrinksMonthToDate_Perc")
            End If
         End Set
      End Property
      Public Overridable Property ExtrasMonthToDate_Perc() As Decimal
         Get
            Return _extrasMonthToDate_Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_extrasMonthToDate_Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _extrasMonthToDate_Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_extrasMonthToDate_Perc) Is Nothing) Then
               _extrasMonthToDate_Perc = value
               _items = Nothing
               OnPropertyChanged("ExtrasMonthToDate_Perc")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The year-to-date percentages follow the same setter rules as Chips_Perc.
      ''' </summary>
      Public Overridable Property ChipsYearToDate_Perc() As Decimal
         Get
            Return _chipsYearToDate_Perc
         End Get
         Set(ByVal value As Decimal)
            ' Year-to-date percentages are set independently of the month-to-date ones. Nothing
            ' checks that ChipsYearToDate_Perc lies in any range relative to
            ' ChipsMonthToDate_Perc.
            If CObj(_chipsYearToDate_Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _chipsYearToDate_Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_chipsYearToDate_Perc) Is Nothing) Then
               _chipsYearToDate_Perc = value
               _items = Nothing
               OnPropertyChanged("ChipsYearToDate_Perc")
            End If
         End Set
      End Property
      Public Overridable Property DrinksYearToDate_Perc() As Decimal
         Get
            Return _drinksYearToDate_Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_drinksYearToDate_Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _drinksYearToDate_Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_drinksYearToDate_Perc) Is Nothing) Then
               _drinksYearToDate_Perc = value
               _items = Nothing
               OnPropertyChanged("DrinksYearToDate_Perc")
            End If
         End Set
      End Property
      Public Overridable Property ExtrasYearToDate_Perc() As Decimal
         Get
            Return _extrasYearToDate_Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_extrasYearToDate_Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _extrasYearToDate_Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_extrasYearToDate_Perc) Is Nothing) Then
               _extrasYearToDate_Perc = value
               _items = Nothing
               OnPropertyChanged("ExtrasYearToDate_Perc")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The period percentages follow the same setter rules. Each one clears the Items cache only
      ''' when its own value changes.
      ''' </summary>
      Public Overridable Property ChipsPeriod1Perc() As Decimal
         Get
            Return _chipsPeriod1Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_chipsPeriod1Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _chipsPeriod1Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_chipsPeriod1Perc) Is Nothing) Then
               _chipsPeriod1Perc = value
               _items = Nothing
               OnPropertyChanged("ChipsPeriod1Perc")
            End If
         End Set
      End Property
      Public Overridable Property ChipsPeriod2Perc() As Decimal
         Get
            Return _chipsPeriod2Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_chipsPeriod2Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _chipsPeriod2Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_chipsPeriod2Perc) Is Nothing) Then
               _chipsPeriod2Perc = value
               _items = Nothing
               OnPropertyChanged("ChipsPeriod2Perc")
            End If
         End Set
      End Property
      Public Overridable Property ChipsPeriod3Perc() As Decimal
         Get
            Return _chipsPeriod3Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_chipsPeriod3Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _chipsPeriod3Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_chipsPeriod3Perc) Is Nothing) Then
               _chipsPeriod3Perc = value
               _items = Nothing
               OnPropertyChanged("ChipsPeriod3Perc")
            End If
         End Set
      End Property
      Public Overridable Property ChipsPeriod4Perc() As Decimal
         Get
            Return _chipsPeriod4Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_chipsPeriod4Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _chipsPeriod4Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_chipsPeriod4Perc) Is Nothing) Then
               _chipsPeriod4Perc = value
               _items = Nothing
               OnPropertyChanged("ChipsPeriod4Perc")
            End If
         End Set
      End Property
      Public Overridable Property ChipsPeriod5Perc() As Decimal
         Get
            Return _chipsPeriod5Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_chipsPeriod5Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _chipsPeriod5Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_chipsPeriod5Perc) Is Nothing) Then
               _chipsPeriod5Perc = value
               _items = Nothing
               OnPropertyChanged("ChipsPeriod5Perc")
            End If
         End Set
      End Property
      Public Overridable Property ChipsPeriod6Perc() As Decimal
         Get
            Return _chipsPeriod6Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_chipsPeriod6Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _chipsPeriod6Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_chipsPeriod6Perc) Is Nothing) Then
               _chipsPeriod6Perc = value
               _items = Nothing
               OnPropertyChanged("ChipsPeriod6Perc")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The Drinks period percentages follow the Chips ones in every ordered list: six Chips, then
      ''' six Drinks, then six Extras.
      ''' </summary>
      Public Overridable Property DrinksPeriod1Perc() As Decimal
         Get
            Return _drinksPeriod1Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_drinksPeriod1Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _drinksPeriod1Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_drinksPeriod1Perc) Is Nothing) Then
               _drinksPeriod1Perc = value
               _items = Nothing
               OnPropertyChanged("DrinksPeriod1Perc")
            End If
         End Set
      End Property
      Public Overridable Property DrinksPeriod2Perc() As Decimal
         Get
            Return _drinksPeriod2Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_drinksPeriod2Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _drinksPeriod2Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_drinksPeriod2Perc) Is Nothing) Then
               _drinksPeriod2Perc = value
               _items = Nothing
               OnPropertyChanged("DrinksPeriod2Perc")
            End If
         End Set
      End Property
      Public Overridable Property DrinksPeriod3Perc() As Decimal
         Get
            Return _drinksPeriod3Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_drinksPeriod3Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _drinksPeriod3Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_drinksPeriod3Perc) Is Nothing) Then
               _drinksPeriod3Perc = value
               _items = Nothing
               OnPropertyChanged("DrinksPeriod3Perc")
            End If
         End Set
      End Property
      Public Overridable Property DrinksPeriod4Perc() As Decimal
         Get
            Return _drinksPeriod4Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_drinksPeriod4Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _drinksPeriod4Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_drinksPeriod4Perc) Is Nothing) Then
               _drinksPeriod4Perc = value
               _items = Nothing
               OnPropertyChanged("DrinksPeriod4Perc")
            End If
         End Set
      End Property
      Public Overridable Property DrinksPeriod5Perc() As Decimal
         Get
            Return _drinksPeriod5Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_drinksPeriod5Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _drinksPeriod5Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_drinksPeriod5Perc) Is Nothing) Then
               _drinksPeriod5Perc = value
               _items = Nothing
               OnPropertyChanged("DrinksPeriod5Perc")
            End If
         End Set
      End Property
      Public Overridable Property DrinksPeriod6Perc() As Decimal
         Get
            Return _drinksPeriod6Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_drinksPeriod6Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _drinksPeriod6Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_drinksPeriod6Perc) Is Nothing) Then
               _drinksPeriod6Perc = value
               _items = Nothing
               OnPropertyChanged("DrinksPeriod6Perc")
            End If
         End Set
      End Property
      ''' <summary>
      ''' The Extras period percentages are the last block. Their six setters, constructor
      ''' parameters, keys and PropertyInformation entries all end the lists they belong to.
      ''' </summary>
      Public Overridable Property ExtrasPeriod1Perc() As Decimal
         Get
            Return _extrasPeriod1Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_extrasPeriod1Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _extrasPeriod1Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_extrasPeriod1Perc) Is Nothing) Then
               _extrasPeriod1Perc = value
               _items = Nothing
               OnPropertyChanged("ExtrasPeriod1Perc")
            End If
         End Set
      End Property
      Public Overridable Property ExtrasPeriod2Perc() As Decimal
         Get
            Return _extrasPeriod2Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_extrasPeriod2Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _extrasPeriod2Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_extrasPeriod2Perc) Is Nothing) Then
               _extrasPeriod2Perc = value
               _items = Nothing
               OnPropertyChanged("ExtrasPeriod2Perc")
            End If
         End Set
      End Property
      Public Overridable Property ExtrasPeriod3Perc() As Decimal
         Get
            Return _extrasPeriod3Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_extrasPeriod3Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _extrasPeriod3Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_extrasPeriod3Perc) Is Nothing) Then
               _extrasPeriod3Perc = value
               _items = Nothing
               OnPropertyChanged("ExtrasPeriod3Perc")
            End If
         End Set
      End Property
      Public Overridable Property ExtrasPeriod4Perc() As Decimal
         Get
            Return _extrasPeriod4Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_extrasPeriod4Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _extrasPeriod4Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_extrasPeriod4Perc) Is Nothing) Then
               _extrasPeriod4Perc = value
               _items = Nothing
               OnPropertyChanged("ExtrasPeriod4Perc")
            End If
         End Set
      End Property
      Public Overridable Property ExtrasPeriod5Perc() As Decimal
         Get
            Return _extrasPeriod5Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_extrasPeriod5Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _extrasPeriod5Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_extrasPeriod5Perc) Is Nothing) Then
               _extrasPeriod5Perc = value
               _items = Nothing
               OnPropertyChanged("ExtrasPeriod5Perc")
            End If
         End Set
      End Property
      Public Overridable Property ExtrasPeriod6Perc() As Decimal
         Get
            Return _extrasPeriod6Perc
         End Get
         Set(ByVal value As Decimal)
            If CObj(_extrasPeriod6Perc) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _extrasPeriod6Perc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_extrasPeriod6Perc) Is Nothing) Then
               _extrasPeriod6Perc = value
               _items = Nothing
               ' This is the last of the 63 Decimal setters. Like each one above it, it writes the
               ' field first, clears the cache, and then calls OnPropertyChanged.
               OnPropertyChanged("ExtrasPeriod6Perc")
            End If
         End Set
      End Property


      ' ************************************************************************************************
      ' * Constructors
      ' ************************************************************************************************

      Public Sub New()
      End Sub

      ''' <summary>
      ''' Arguments are positional: five String values followed by 63 Decimal values, in the same
      ''' order as the field declarations. Two swapped Decimal arguments, or two swapped String
      ''' arguments, still compile under Option Strict and land in the wrong fields. Fields are
      ''' assigned directly, so no OnPropertyChanged is raised, no equality test runs, and _items
      ''' stays Nothing until the first read of Items.
      ''' </summary>
      Public Sub New(country As String, state As String, area As String, entity As String, reportLevel As String, qty_Base As Decimal, qty_Chips As Decimal, qty_Drinks As Decimal, qty_Extras As Decimal, qty_BaseMonthToDate As Decimal, qty_ChipsMonthToDate As Decimal, qty_DrinksMonthToDate As Decimal, qty_ExtrasMonthToDate As Decimal, qty_BaseYearToDate As Decimal, qty_ChipsYearToDate As Decimal, qty_DrinksYearToDate As Decimal, qty_ExtrasYearToDate As Decimal, qty_BasePeriod1 As Decimal, qty_BasePeriod2 As Decimal, qty_BasePeriod3 As Decimal, qty_BasePeriod4 As Decimal, qty_BasePeriod5 As Decimal, qty_BasePeriod6 As Decimal, qty_ChipsPeriod1 As Decimal, qty_ChipsPeriod2 As Decimal, qty_ChipsPeriod3 As Decimal, qty_ChipsPeriod4 As Decimal, qty_ChipsPeriod5 As Decimal, qty_ChipsPeriod6 As Decimal, qty_DrinksPeriod1 As Decimal, qty_DrinksPeriod2 As Decimal, qty_DrinksPeriod3 As Decimal, qty_DrinksPeriod4 As Decimal, qty_DrinksPeriod5 As Decimal, qty_DrinksPeriod6 As Decimal, qty_ExtrasPeriod1 As Decimal, qty_ExtrasPeriod2 As Decimal, qty_ExtrasPeriod3 As Decimal, qty_ExtrasPeriod4 As Decimal, qty_ExtrasPeriod5 As Decimal, qty_ExtrasPeriod6 As Decimal, chips_Perc As Decimal, drinks_Perc As Decimal, extras_Perc As Decimal, chipsMonthToDate_Perc As Decimal, drinksMonthToDate_Perc As Decimal, extrasMonthToDate_Perc As Decimal, chipsYearToDate_Perc As Decimal, drinksYearToDate_Perc As Decimal, extrasYearToDate_Perc As Decimal, chipsPeriod1Perc As Decimal, chipsPeriod2Perc As Decimal, chipsPeriod3Perc As Decimal, chipsPeriod4Perc As Decimal, chipsPeriod5Perc As Decimal, chipsPeriod6Perc As Decimal, drinksPeriod1Perc As Decimal, drinksPeriod2Perc As Decimal, drinksPeriod3Perc As Decimal, drinksPeriod4Perc As Decimal, drinksPeriod5Perc As Decimal, drinksPeriod6Perc As Decimal, extrasPeriod1Perc As Decimal, extrasPeriod2Perc As Decimal, extrasPeriod3Perc As Decimal, extrasPeriod4Perc As Decimal, extrasPeriod5Perc As Decimal, extrasPeriod6Perc As Decimal)
         ' Text is stored exactly as passed, Nothing included. This differs from Empty, which sets
         ' every text field to String.Empty.
         _country = country
         _state = state
         _area = area
         _entity = entity
         _reportLevel = reportLevel
         ' Decimals are copied with their scale, so 2.50 stays 2.50 here. A later setter call with
         ' 2.5 is then treated as no change and leaves 2.50 in place.
         _qty_Base = qty_Base
         ' Within each span the day quantities come in the order Base, Chips, Drinks, Extras. The
         ' same order repeats for month-to-date, year-to-date and inside the period blocks, so a
         ' caller can build the arguments from one pattern.
         _qty_Chips = qty_Chips
         _qty_Drinks = qty_Drinks
         _qty_Extras = qty_Extras
         _qty_BaseMonthToDate = qty_BaseMonthToDate
         _qty_ChipsMonthToDate = qty_ChipsMonthToDate
         _qty_DrinksMonthToDate = qty_DrinksMonthToDate
         _qty_ExtrasMonthToDate = qty_ExtrasMonthToDate
         _qty_BaseYearToDate = qty_BaseYearToDate
         _qty_ChipsYearToDate = qty_ChipsYearToDate
         _qty_DrinksYearToDate = qty_DrinksYearToDate
         _qty_ExtrasYearToDate = qty_ExtrasYearToDate
         ' Period quantities are grouped by kind, not by period: all six Base periods, then six
         ' Chips, and so on. Passing arguments period by period (Base1, Chips1, Drinks1 and so on)
         ' still compiles but puts the values in the wrong fields.
         _qty_BasePeriod1 = qty_BasePeriod1
         _qty_BasePeriod2 = qty_BasePeriod2
         _qty_BasePeriod3 = qty_BasePeriod3
         _qty_BasePeriod4 = qty_BasePeriod4
         _qty_BasePeriod5 = qty_BasePeriod5
         _qty_BasePeriod6 = qty_BasePeriod6
         _qty_ChipsPeriod1 = qty_ChipsPeriod1
         _qty_ChipsPeriod2 = qty_ChipsPeriod2
         _qty_ChipsPeriod3 = qty_ChipsPeriod3
         _qty_ChipsPeriod4 = qty_ChipsPeriod4
         _qty_ChipsPeriod5 = qty_ChipsPeriod5
         _qty_ChipsPeriod6 = qty_ChipsPeriod6
         _qty_DrinksPeriod1 = qty_DrinksPeriod1
         _qty_DrinksPeriod2 = qty_DrinksPeriod2
         _qty_DrinksPeriod3 = qty_DrinksPeriod3
         _qty_DrinksPeriod4 = qty_DrinksPeriod4
         _qty_DrinksPeriod5 = qty_DrinksPeriod5
         _qty_DrinksPeriod6 = qty_DrinksPeriod6
         _qty_ExtrasPeriod1 = qty_ExtrasPeriod1
         _qty_ExtrasPeriod2 = qty_ExtrasPeriod2
         _qty_ExtrasPeriod3 = qty_ExtrasPeriod3
         _qty_ExtrasPeriod4 = qty_ExtrasPeriod4
         _qty_ExtrasPeriod5 = qty_ExtrasPeriod5
         _qty_ExtrasPeriod6 = qty_ExtrasPeriod6
         ' Percentages begin at the 37th Decimal argument, after the 36 quantities. A caller that
         ' is off by one position shifts every later value into its neighbour; for example,
         ' Chips_Perc would receive the value meant for Qty_ExtrasPeriod6.
         _chips_Perc = chips_Perc
         _drinks_Perc = drinks_Perc
         _extras_Perc = extras_Perc
         _chipsMonthToDate_Perc = chipsMonthToDate_Perc
         _drinksMonthToDate_Perc = drinksMonthToDate_Perc
         _extrasMonthToDate_Perc = extrasMonthToDate_Perc
         _chipsYearToDate_Perc = chipsYearToDate_Perc
         _drinksYearToDate_Perc = drinksYearToDate_Perc
         _extrasYearToDate_Perc = extrasYearToDate_Perc
         ' Period percentages are grouped by kind too: six Chips, six Drinks, then six Extras.
         ' This matches the order of the fields and of Items.
         _chipsPeriod1Perc = chipsPeriod1Perc
         _chipsPeriod2Perc = chipsPeriod2Perc
         _chipsPeriod3Perc = chipsPeriod3Perc
         _chipsPeriod4Perc = chipsPeriod4Perc
         _chipsPeriod5Perc = chipsPeriod5Perc
         _chipsPeriod6Perc = chipsPeriod6Perc
         _drinksPeriod1Perc = drinksPeriod1Perc
         _drinksPeriod2Perc = drinksPeriod2Perc
         _drinksPeriod3Perc = drinksPeriod3Perc
         _drinksPeriod4Perc = drinksPeriod4Perc
         _drinksPeriod5Perc = drinksPeriod5Perc
         _drinksPeriod6Perc = drinksPeriod6Perc
         _extrasPeriod1Perc = extrasPeriod1Perc
         _extrasPeriod2Perc = extrasPeriod2Perc
         _extrasPeriod3Perc = extrasPeriod3Perc
         _extrasPeriod4Perc = extrasPeriod4Perc
         _extrasPeriod5Perc = extrasPeriod5Perc
         _extrasPeriod6Perc = extrasPeriod6Perc
      End Sub

      ''' <summary>
      ''' Each column is looked up by a name identical to the property name. The default argument is
      ''' Nothing for the five text columns and 0 for every Decimal column. Setters are bypassed
      ''' here as well, so loading raises no notifications.
      ''' </summary>
      Public Sub New(row As DataRow)
         ' row is passed straight to DataHelper with no Nothing check here. How a missing row, a
         ' missing column or a DBNull cell is handled is therefore decided inside
         ' DataHelper.TryGetValueFromRow.
         _country = DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
         _state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
         _area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
         _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
         _reportLevel = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
         ' The literal 0 is an Integer that widens to Decimal under Option Strict. The default
         ' argument therefore arrives as a Decimal zero with no fractional digits.
         _qty_Base = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_Base", 0)
         _qty_Chips = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_Chips", 0)
         _qty_Drinks = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_Drinks", 0)
         _qty_Extras = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_Extras", 0)
         _qty_BaseMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_BaseMonthToDate", 0)
         _qty_ChipsMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ChipsMonthToDate", 0)
         _qty_DrinksMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_DrinksMonthToDate", 0)
         _qty_ExtrasMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ExtrasMonthToDate", 0)
         _qty_BaseYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_BaseYearToDate", 0)
         _qty_ChipsYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ChipsYearToDate", 0)
         _qty_DrinksYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_DrinksYearToDate", 0)
         _qty_ExtrasYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ExtrasYearToDate", 0)
         _qty_BasePeriod1 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_BasePeriod1", 0)
         _qty_BasePeriod2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_BasePeriod2", 0)
         _qty_BasePeriod3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_BasePeriod3", 0)
         _qty_BasePeriod4 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_BasePeriod4", 0)
         _qty_BasePeriod5 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_BasePeriod5", 0)
         _qty_BasePeriod6 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_BasePeriod6", 0)
         _qty_ChipsPeriod1 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ChipsPeriod1", 0)
         _qty_ChipsPeriod2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ChipsPeriod2", 0)
         _qty_ChipsPeriod3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ChipsPeriod3", 0)
         _qty_ChipsPeriod4 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ChipsPeriod4", 0)
         _qty_ChipsPeriod5 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ChipsPeriod5", 0)
         _qty_ChipsPeriod6 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ChipsPeriod6", 0)
         _qty_DrinksPeriod1 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_DrinksPeriod1", 0)
         _qty_DrinksPeriod2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_DrinksPeriod2", 0)
         _qty_DrinksPeriod3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_DrinksPeriod3", 0)
         _qty_DrinksPeriod4 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_DrinksPeriod4", 0)
         _qty_DrinksPeriod5 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_DrinksPeriod5", 0)
         _qty_DrinksPeriod6 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_DrinksPeriod6", 0)
         _qty_ExtrasPeriod1 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ExtrasPeriod1", 0)
         _qty_ExtrasPeriod2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ExtrasPeriod2", 0)
         _qty_ExtrasPeriod3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ExtrasPeriod3", 0)
         _qty_ExtrasPeriod4 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ExtrasPeriod4", 0)
         _qty_ExtrasPeriod5 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ExtrasPeriod5", 0)
         _qty_ExtrasPeriod6 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Qty_ExtrasPeriod6", 0)
         ' Whatever TryGetValueFromRow returns for Chips_Perc is stored as it is. No value is
         ' computed from the Qty_Chips and Qty_Base columns, even when those are filled and this
         ' one is absent.
         _chips_Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Chips_Perc", 0)
         _drinks_Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Drinks_Perc", 0)
         _extras_Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Extras_Perc", 0)
         _chipsMonthToDate_Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ChipsMonthToDate_Perc", 0)
         _drinksMonthToDate_Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DrinksMonthToDate_Perc", 0)
         _extrasMonthToDate_Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExtrasMonthToDate_Perc", 0)
         _chipsYearToDate_Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ChipsYearToDate_Perc", 0)
         _drinksYearToDate_Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DrinksYearToDate_Perc", 0)
         _extrasYearToDate_Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExtrasYearToDate_Perc", 0)
         _chipsPeriod1Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ChipsPeriod1Perc", 0)
         _chipsPeriod2Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ChipsPeriod2Perc", 0)
         _chipsPeriod3Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ChipsPeriod3Perc", 0)
         _chipsPeriod4Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ChipsPeriod4Perc", 0)
         _chipsPeriod5Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ChipsPeriod5Perc", 0)
         _chipsPeriod6Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ChipsPeriod6Perc", 0)
         _drinksPeriod1Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DrinksPeriod1Perc", 0)
         _drinksPeriod2Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DrinksPeriod2Perc", 0)
         _drinksPeriod3Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DrinksPeriod3Perc", 0)
         _drinksPeriod4Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DrinksPeriod4Perc", 0)
         _drinksPeriod5Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DrinksPeriod5Perc", 0)
         _drinksPeriod6Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "DrinksPeriod6Perc", 0)
         _extrasPeriod1Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExtrasPeriod1Perc", 0)
         _extrasPeriod2Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExtrasPeriod2Perc", 0)
         _extrasPeriod3Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExtrasPeriod3Perc", 0)
         _extrasPeriod4Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExtrasPeriod4Perc", 0)
         _extrasPeriod5Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExtrasPeriod5Perc", 0)
         _extrasPeriod6Perc = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ExtrasPeriod6Perc", 0)
      End Sub

      ''' <summary>
      ''' Takes the non-generic IDictionary. Dictionary(Of String, Object) implements it, so the
      ''' dictionary returned by another line's Items can be passed in, and it carries every one of
      ''' the 68 keys read here.
      ''' </summary>
      Public Sub New(dictionary As IDictionary)
         ' The default argument for text keys here is String.Empty, whereas the DataRow
         ' constructor passes Nothing. Depending on which constructor loaded a line, the same text
         ' field can therefore hold Nothing or String.Empty. The setter test above treats those
         ' two as different values, so code comparing these fields has to accept both.
         _country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
         _state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
         _area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
         _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
         _reportLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
         ' Every Decimal key uses 0 as its default argument, the same as the DataRow constructor.
         _qty_Base = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_Base", 0)
         _qty_Chips = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_Chips", 0)
         _qty_Drinks = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_Drinks", 0)
         _qty_Extras = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_Extras", 0)
         _qty_BaseMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_BaseMonthToDate", 0)
         _qty_ChipsMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ChipsMonthToDate", 0)
         _qty_DrinksMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_DrinksMonthToDate", 0)
         _qty_ExtrasMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ExtrasMonthToDate", 0)
         _qty_BaseYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_BaseYearToDate", 0)
         _qty_ChipsYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ChipsYearToDate", 0)
         _qty_DrinksYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_DrinksYearToDate", 0)
         _qty_ExtrasYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ExtrasYearToDate", 0)
         _qty_BasePeriod1 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_BasePeriod1", 0)
         _qty_BasePeriod2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_BasePeriod2", 0)
         _qty_BasePeriod3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_BasePeriod3", 0)
         _qty_BasePeriod4 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_BasePeriod4", 0)
         _qty_BasePeriod5 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_BasePeriod5", 0)
         _qty_BasePeriod6 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_BasePeriod6", 0)
         _qty_ChipsPeriod1 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ChipsPeriod1", 0)
         _qty_ChipsPeriod2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ChipsPeriod2", 0)
         _qty_ChipsPeriod3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ChipsPeriod3", 0)
         _qty_ChipsPeriod4 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ChipsPeriod4", 0)
         _qty_ChipsPeriod5 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ChipsPeriod5", 0)
         _qty_ChipsPeriod6 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ChipsPeriod6", 0)
         _qty_DrinksPeriod1 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_DrinksPeriod1", 0)
         _qty_DrinksPeriod2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_DrinksPeriod2", 0)
         _qty_DrinksPeriod3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_DrinksPeriod3", 0)
         _qty_DrinksPeriod4 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_DrinksPeriod4", 0)
         _qty_DrinksPeriod5 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_DrinksPeriod5", 0)
         _qty_DrinksPeriod6 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_DrinksPeriod6", 0)
         _qty_ExtrasPeriod1 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ExtrasPeriod1", 0)
         _qty_ExtrasPeriod2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ExtrasPeriod2", 0)
         _qty_ExtrasPeriod3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ExtrasPeriod3", 0)
         _qty_ExtrasPeriod4 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ExtrasPeriod4", 0)
         _qty_ExtrasPeriod5 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ExtrasPeriod5", 0)
         _qty_ExtrasPeriod6 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Qty_ExtrasPeriod6", 0)
         ' Percentage keys are read directly, the same as in the DataRow constructor. Supplying
         ' only quantities in the dictionary leaves every percentage at whatever
         ' TryGetValueFromDictionary returns for an absent key.
         _chips_Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Chips_Perc", 0)
         _drinks_Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Drinks_Perc", 0)
         _extras_Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Extras_Perc", 0)
         _chipsMonthToDate_Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChipsMonthToDate_Perc", 0)
         _drinksMonthToDate_Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DrinksMonthToDate_Perc", 0)
         _extrasMonthToDate_Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExtrasMonthToDate_Perc", 0)
         _chipsYearToDate_Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChipsYearToDate_Perc", 0)
         _drinksYearToDate_Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DrinksYearToDate_Perc", 0)
         _extrasYearToDate_Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExtrasYearToDate_Perc", 0)
         _chipsPeriod1Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChipsPeriod1Perc", 0)
         _chipsPeriod2Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChipsPeriod2Perc", 0)
         _chipsPeriod3Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChipsPeriod3Perc", 0)
         _chipsPeriod4Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChipsPeriod4Perc", 0)
         _chipsPeriod5Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChipsPeriod5Perc", 0)
         _chipsPeriod6Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ChipsPeriod6Perc", 0)
         _drinksPeriod1Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DrinksPeriod1Perc", 0)
         _drinksPeriod2Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DrinksPeriod2Perc", 0)
         _drinksPeriod3Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DrinksPeriod3Perc", 0)
         _drinksPeriod4Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DrinksPeriod4Perc", 0)
         _drinksPeriod5Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DrinksPeriod5Perc", 0)
         _drinksPeriod6Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "DrinksPeriod6Perc", 0)
         _extrasPeriod1Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExtrasPeriod1Perc", 0)
         _extrasPeriod2Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExtrasPeriod2Perc", 0)
         _extrasPeriod3Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExtrasPeriod3Perc", 0)
         _extrasPeriod4Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExtrasPeriod4Perc", 0)
         _extrasPeriod5Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExtrasPeriod5Perc", 0)
         _extrasPeriod6Perc = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExtrasPeriod6Perc", 0)
      End Sub


      ''' <summary>
      ''' Keys are the property names, and values are the field contents at the moment the
      ''' dictionary is built. Numbers go in as boxed Decimal, so a consumer must unbox them as
      ''' Decimal; DirectCast(value, Double) on one of them throws InvalidCastException. Values are
      ''' read from the fields, not the properties, so an override of a property getter in a derived
      ''' class is not reflected here. XmlIgnore keeps this dictionary out of XmlSerializer output,
      ''' so XML carries the data only through the public properties.
      ''' </summary>
      <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
         Get
            If _items Is Nothing Then
               ' Dictionary.Add throws ArgumentException on a repeated key, so every key added
               ' below has to stay unique.
               _items = New Dictionary(Of String, Object)
               ' Text values go in as they stand, including Nothing, which Dictionary accepts as a
               ' value. A consumer of Items has to allow for a Nothing Country, State, Area,
               ' Entity or ReportLevel.
               _items.Add("Country", _country)
               _items.Add("State", _state)
               _items.Add("Area", _area)
               _items.Add("Entity", _entity)
               _items.Add("ReportLevel", _reportLevel)
               ' Each Decimal is boxed as it is added, so the entry is a copy. Writing to
               ' _qty_Base later does not alter the boxed value already in the dictionary, which
               ' is why every setter has to drop the cache.
               _items.Add("Qty_Base", _qty_Base)
               _items.Add("Qty_Chips", _qty_Chips)
               _items.Add("Qty_Drinks", _qty_Drinks)
               _items.Add("Qty_Extras", _qty_Extras)
               _items.Add("Qty_BaseMonthToDate", _qty_BaseMonthToDate)
               _items.Add("Qty_ChipsMonthToDate", _qty_ChipsMonthToDate)
               _items.Add("Qty_DrinksMonthToDate", _qty_DrinksMonthToDate)
               _items.Add("Qty_ExtrasMonthToDate", _qty_ExtrasMonthToDate)
               _items.Add("Qty_BaseYearToDate", _qty_BaseYearToDate)
               _items.Add("Qty_ChipsYearToDate", _qty_ChipsYearToDate)
               _items.Add("Qty_DrinksYearToDate", _qty_DrinksYearToDate)
               _items.Add("Qty_ExtrasYearToDate", _qty_ExtrasYearToDate)
               ' Period entries are added kind by kind, six Base then six Chips and so on, which
               ' is the order of the constructor parameters and of PropertyInformation.
               _items.Add("Qty_BasePeriod1", _qty_BasePeriod1)
               _items.Add("Qty_BasePeriod2", _qty_BasePeriod2)
               _items.Add("Qty_BasePeriod3", _qty_BasePeriod3)
               _items.Add("Qty_BasePeriod4", _qty_BasePeriod4)
               _items.Add("Qty_BasePeriod5", _qty_BasePeriod5)
               _items.Add("Qty_BasePeriod6", _qty_BasePeriod6)
               _items.Add("Qty_ChipsPeriod1", _qty_ChipsPeriod1)
               _items.Add("Qty_ChipsPeriod2", _qty_ChipsPeriod2)
               _items.Add("Qty_ChipsPeriod3", _qty_ChipsPeriod3)
               _items.Add("Qty_ChipsPeriod4", _qty_ChipsPeriod4)
               _items.Add("Qty_ChipsPeriod5", _qty_ChipsPeriod5)
               _items.Add("Qty_ChipsPeriod6", _qty_ChipsPeriod6)
               _items.Add("Qty_DrinksPeriod1", _qty_DrinksPeriod1)
               _items.Add("Qty_DrinksPeriod2", _qty_DrinksPeriod2)
               _items.Add("Qty_DrinksPeriod3", _qty_DrinksPeriod3)
               _items.Add("Qty_DrinksPeriod4", _qty_DrinksPeriod4)
               _items.Add("Qty_DrinksPeriod5", _qty_DrinksPeriod5)
               _items.Add("Qty_DrinksPeriod6", _qty_DrinksPeriod6)
               _items.Add("Qty_ExtrasPeriod1", _qty_ExtrasPeriod1)
               _items.Add("Qty_ExtrasPeriod2", _qty_ExtrasPeriod2)
               _items.Add("Qty_ExtrasPeriod3", _qty_ExtrasPeriod3)
               _items.Add("Qty_ExtrasPeriod4", _qty_ExtrasPeriod4)
               _items.Add("Qty_ExtrasPeriod5", _qty_ExtrasPeriod5)
               _items.Add("Qty_ExtrasPeriod6", _qty_ExtrasPeriod6)
               ' From here on, the percentage entries are stored as loaded or set, not recomputed
               ' from the quantity entries above.
               _items.Add("Chips_Perc", _chips_Perc)
               _items.Add("Drinks_Perc", _drinks_Perc)
               _items.Add("Extras_Perc", _extras_Perc)
               _items.Add("ChipsMonthToDate_Perc", _chipsMonthToDate_Perc)
               _items.Add("DrinksMonthToDate_Perc", _drinksMonthToDate_Perc)
               _items.Add("ExtrasMonthToDate_Perc", _extrasMonthToDate_Perc)
               _items.Add("ChipsYearToDate_Perc", _chipsYearToDate_Perc)
               _items.Add("DrinksYearToDate_Perc", _drinksYearToDate_Perc)
               _items.Add("ExtrasYearToDate_Perc", _extrasYearToDate_Perc)
               _items.Add("ChipsPeriod1Perc", _chipsPeriod1Perc)
               _items.Add("ChipsPeriod2Perc", _chipsPeriod2Perc)
               _items.Add("ChipsPeriod3Perc", _chipsPeriod3Perc)
               _items.Add("ChipsPeriod4Perc", _chipsPeriod4Perc)
               _items.Add("ChipsPeriod5Perc", _chipsPeriod5Perc)
               _items.Add("ChipsPeriod6Perc", _chipsPeriod6Perc)
               _items.Add("DrinksPeriod1Perc", _drinksPeriod1Perc)
               _items.Add("DrinksPeriod2Perc", _drinksPeriod2Perc)
               _items.Add("DrinksPeriod3Perc", _drinksPeriod3Perc)
               _items.Add("DrinksPeriod4Perc", _drinksPeriod4Perc)
               _items.Add("DrinksPeriod5Perc", _drinksPeriod5Perc)
               _items.Add("DrinksPeriod6Perc", _drinksPeriod6Perc)
               _items.Add("ExtrasPeriod1Perc", _extrasPeriod1Perc)
               _items.Add("ExtrasPeriod2Perc", _extrasPeriod2Perc)
               _items.Add("ExtrasPeriod3Perc", _extrasPeriod3Perc)
               _items.Add("ExtrasPeriod4Perc", _extrasPeriod4Perc)
               _items.Add("ExtrasPeriod5Perc", _extrasPeriod5Perc)
               ' After this last Add the dictionary holds 68 entries: the five text values, the 36
               ' quantities and the 27 percentages, one for each property listed by
               ' PropertyInformation.
               _items.Add("ExtrasPeriod6Perc", _extrasPeriod6Perc)
            End If
            ' The same dictionary is returned on every read until a setter sets _items to Nothing.
            ' A setter replaces the reference rather than clearing the dictionary, so a reference
            ' taken earlier keeps the old values as a snapshot after a change. Writing into the
            ' returned dictionary changes what later Items reads return, but it never changes the
            ' fields or the properties.
            Return _items
         End Get
      End Property


      ''' <summary>
      ''' A single shared instance, created on first access and returned to every caller. A property
      ''' set through any reference to it changes it for every later user of Empty. Its text fields
      ''' are String.Empty, unlike New(), which leaves them Nothing.
      ''' </summary>
      Public Shared ReadOnly Property Empty() As SellingSkillsReportLine
         Get
            ' _empty is Shared, so this test is made once per application domain, not once per
            ' instance. New() runs only on the pass that finds _empty still Nothing.
            If _empty Is Nothing Then
               ' The instance is stored in _empty before the With block fills it in.
               Dim emptyInstance As New SellingSkillsReportLine()
               ' The With block works on the local emptyInstance. Any code that reads _empty while
               ' these assignments run still finds it Nothing.
               With emptyInstance
                  ' These five go through the setters. Since the fields start as Nothing, each
                  ' assignment of String.Empty counts as a change and raises OnPropertyChanged.
                  .Country = String.Empty
                  .State = String.Empty
                  .Area = String.Empty
                  .Entity = String.Empty
                  .ReportLevel = String.Empty
                  ' The Decimal fields already start at 0 and Decimal.Equals finds no difference,
                  ' so these assignments raise no notification and leave _items untouched.
                  .Qty_Base = 0
                  .Qty_Chips = 0
                  .Qty_Drinks = 0
                  .Qty_Extras = 0
                  .Qty_BaseMonthToDate = 0
                  .Qty_ChipsMonthToDate = 0
                  .Qty_DrinksMonthToDate = 0
                  .Qty_ExtrasMonthToDate = 0
                  .Qty_BaseYearToDate = 0
                  .Qty_ChipsYearToDate = 0
                  .Qty_DrinksYearToDate = 0
                  .Qty_ExtrasYearToDate = 0
                  .Qty_BasePeriod1 = 0
                  .Qty_BasePeriod2 = 0
                  .Qty_BasePeriod3 = 0
                  .Qty_BasePeriod4 = 0
                  .Qty_BasePeriod5 = 0
                  .Qty_BasePeriod6 = 0
                  .Qty_ChipsPeriod1 = 0
                  .Qty_ChipsPeriod2 = 0
                  .Qty_ChipsPeriod3 = 0
                  .Qty_ChipsPeriod4 = 0
                  .Qty_ChipsPeriod5 = 0
                  .Qty_ChipsPeriod6 = 0
                  .Qty_DrinksPeriod1 = 0
                  .Qty_DrinksPeriod2 = 0
                  .Qty_DrinksPeriod3 = 0
                  .Qty_DrinksPeriod4 = 0
                  .Qty_DrinksPeriod5 = 0
                  .Qty_DrinksPeriod6 = 0
                  .Qty_ExtrasPeriod1 = 0
                  .Qty_ExtrasPeriod2 = 0
                  .Qty_ExtrasPeriod3 = 0
                  .Qty_ExtrasPeriod4 = 0
                  .Qty_ExtrasPeriod5 = 0
                  .Qty_ExtrasPeriod6 = 0
                  ' The percentage assignments change nothing either, for the same reason as the
                  ' quantities. By the end of the With block, the five text changes are the only
                  ' assignments that have written anything.
                  .Chips_Perc = 0
                  .Drinks_Perc = 0
                  .Extras_Perc = 0
                  .ChipsMonthToDate_Perc = 0
                  .DrinksMonthToDate_Perc = 0
                  .ExtrasMonthToDate_Perc = 0
                  .ChipsYearToDate_Perc = 0
                  .DrinksYearToDate_Perc = 0
                  .ExtrasYearToDate_Perc = 0
                  .ChipsPeriod1Perc = 0
                  .ChipsPeriod2Perc = 0
                  .ChipsPeriod3Perc = 0
                  .ChipsPeriod4Perc = 0
                  .ChipsPeriod5Perc = 0
                  .ChipsPeriod6Perc = 0
                  .DrinksPeriod1Perc = 0
                  .DrinksPeriod2Perc = 0
                  .DrinksPeriod3Perc = 0
                  .DrinksPeriod4Perc = 0
                  .DrinksPeriod5Perc = 0
                  .DrinksPeriod6Perc = 0
                  .ExtrasPeriod1Perc = 0
                  .ExtrasPeriod2Perc = 0
                  .ExtrasPeriod3Perc = 0
                  .ExtrasPeriod4Perc = 0
                  .ExtrasPeriod5Perc = 0
                  .ExtrasPeriod6Perc = 0
               End With
               ' _empty is assigned only after every setter call in the With block has returned. A
               ' caller on this path therefore receives an instance whose five text fields already
               ' hold String.Empty.
               _empty = emptyInstance
            End If
            ' Later calls skip the block above and return the same object with whatever values it
            ' holds now.
            Return _empty
         End Get
      End Property

      ''' <summary>
      ''' Builds a new collection on every call, in field declaration order, so callers may change
      ''' it without affecting others. GetProperty matches names case-sensitively and returns
      ''' Nothing when no public property has the name, so a misspelt entry compiles and puts
      ''' Nothing into the collection instead of failing.
      ''' </summary>
      Public Shared Function PropertyInformation() As PropertyInfoCollection
         ' A fresh collection is built on each call and nothing is cached. Each call repeats 68
         ' reflection lookups, so callers that need it often can keep the result.
         Dim propertyInfos As New PropertyInfoCollection()
         ' GetType(SellingSkillsReportLine) is fixed. Calling this shared function through a
         ' derived class still describes only these properties and lists none that the derived
         ' class adds.
         Dim type As Type = GetType(SellingSkillsReportLine)
         ' Adding entries in this order gives the collection the same order as the fields, the
         ' constructors and Items.
         propertyInfos.Add(type.GetProperty("Country"))
         propertyInfos.Add(type.GetProperty("State"))
         propertyInfos.Add(type.GetProperty("Area"))
         propertyInfos.Add(type.GetProperty("Entity"))
         propertyInfos.Add(type.GetProperty("ReportLevel"))
         propertyInfos.Add(type.GetProperty("Qty_Base"))
         propertyInfos.Add(type.GetProperty("Qty_Chips"))
         propertyInfos.Add(type.GetProperty("Qty_Drinks"))
         propertyInfos.Add(type.GetProperty("Qty_Extras"))
         propertyInfos.Add(type.GetProperty("Qty_BaseMonthToDate"))
         propertyInfos.Add(type.GetProperty("Qty_ChipsMonthToDate"))
         propertyInfos.Add(type.GetProperty("Qty_DrinksMonthToDate"))
         propertyInfos.Add(type.GetProperty("Qty_ExtrasMonthToDate"))
         propertyInfos.Add(type.GetProperty("Qty_BaseYearToDate"))
         propertyInfos.Add(type.GetProperty("Qty_ChipsYearToDate"))
         propertyInfos.Add(type.GetProperty("Qty_DrinksYearToDate"))
         propertyInfos.Add(type.GetProperty("Qty_ExtrasYearToDate"))
         propertyInfos.Add(type.GetProperty("Qty_BasePeriod1"))
         propertyInfos.Add(type.GetProperty("Qty_BasePeriod2"))
         propertyInfos.Add(type.GetProperty("Qty_BasePeriod3"))
         propertyInfos.Add(type.GetProperty("Qty_BasePeriod4"))
         propertyInfos.Add(type.GetProperty("Qty_BasePeriod5"))
         propertyInfos.Add(type.GetProperty("Qty_BasePeriod6"))
         propertyInfos.Add(type.GetProperty("Qty_ChipsPeriod1"))
         propertyInfos.Add(type.GetProperty("Qty_ChipsPeriod2"))
         propertyInfos.Add(type.GetProperty("Qty_ChipsPeriod3"))
         propertyInfos.Add(type.GetProperty("Qty_ChipsPeriod4"))
         propertyInfos.Add(type.GetProperty("Qty_ChipsPeriod5"))
         propertyInfos.Add(type.GetProperty("Qty_ChipsPeriod6"))
         propertyInfos.Add(type.GetProperty("Qty_DrinksPeriod1"))
         propertyInfos.Add(type.GetProperty("Qty_DrinksPeriod2"))
         propertyInfos.Add(type.GetProperty("Qty_DrinksPeriod3"))
         propertyInfos.Add(type.GetProperty("Qty_DrinksPeriod4"))
         propertyInfos.Add(type.GetProperty("Qty_DrinksPeriod5"))
         propertyInfos.Add(type.GetProperty("Qty_DrinksPeriod6"))
         propertyInfos.Add(type.GetProperty("Qty_ExtrasPeriod1"))
         propertyInfos.Add(type.GetProperty("Qty_ExtrasPeriod2"))
         propertyInfos.Add(type.GetProperty("Qty_ExtrasPeriod3"))
         propertyInfos.Add(type.GetProperty("Qty_ExtrasPeriod4"))
         propertyInfos.Add(type.GetProperty("Qty_ExtrasPeriod5"))
         propertyInfos.Add(type.GetProperty("Qty_ExtrasPeriod6"))
         ' Chips_Perc is the 42nd entry added; the 5 text and 36 quantity entries come before it.
         ' This is the same boundary as in the positional constructor and in Items.
         propertyInfos.Add(type.GetProperty("Chips_Perc"))
         propertyInfos.Add(type.GetProperty("Drinks_Perc"))
         propertyInfos.Add(type.GetProperty("Extras_Perc"))
         propertyInfos.Add(type.GetProperty("ChipsMonthToDate_Perc"))
         propertyInfos.Add(type.GetProperty("DrinksMonthToDate_Perc"))
         propertyInfos.Add(type.GetProperty("ExtrasMonthToDate_Perc"))
         propertyInfos.Add(type.GetProperty("ChipsYearToDate_Perc"))
         propertyInfos.Add(type.GetProperty("DrinksYearToDate_Perc"))
         propertyInfos.Add(type.GetProperty("ExtrasYearToDate_Perc"))
         propertyInfos.Add(type.GetProperty("ChipsPeriod1Perc"))
         propertyInfos.Add(type.GetProperty("ChipsPeriod2Perc"))
         propertyInfos.Add(type.GetProperty("ChipsPeriod3Perc"))
         propertyInfos.Add(type.GetProperty("ChipsPeriod4Perc"))
         propertyInfos.Add(type.GetProperty("ChipsPeriod5Perc"))
         propertyInfos.Add(type.GetProperty("ChipsPeriod6Perc"))
         propertyInfos.Add(type.GetProperty("DrinksPeriod1Perc"))
         propertyInfos.Add(type.GetProperty("DrinksPeriod2Perc"))
         propertyInfos.Add(type.GetProperty("DrinksPeriod3Perc"))
         propertyInfos.Add(type.GetProperty("DrinksPeriod4Perc"))
         propertyInfos.Add(type.GetProperty("DrinksPeriod5Perc"))
         propertyInfos.Add(type.GetProperty("DrinksPeriod6Perc"))
         propertyInfos.Add(type.GetProperty("ExtrasPeriod1Perc"))
         propertyInfos.Add(type.GetProperty("ExtrasPeriod2Perc"))
         propertyInfos.Add(type.GetProperty("ExtrasPeriod3Perc"))
         propertyInfos.Add(type.GetProperty("ExtrasPeriod4Perc"))
         propertyInfos.Add(type.GetProperty("ExtrasPeriod5Perc"))
         propertyInfos.Add(type.GetProperty("ExtrasPeriod6Perc"))
         ' The collection holds 68 entries: five text properties and 63 Decimal properties.
         Return propertyInfos
      End Function

      ''' <summary>
      ''' Returns the same set of properties as PropertyInformation, so a reader and the full
      ''' description always cover the same 68 names. Each call gets a separate collection.
      ''' </summary>
      Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
         ' Returns PropertyInformation's result directly instead of keeping its own list. Any edit
         ' to PropertyInformation changes both, and giving readers a different set would need a
         ' separate list in this body.
         Return PropertyInformation()
      End Function


   End Class
End Namespace
