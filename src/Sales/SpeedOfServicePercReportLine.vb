Option Strict On
Option Explicit On

Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.ExtensionMethods
Imports Brinofen.Common.Helpers

Imports RENVATEC.Utilities

Namespace Sales

    <Serializable()> _
    Partial Public Class SpeedOfServicePercReportLine
        Inherits EntityBase

        ''' <summary>
        ''' This record holds five text fields that place a line in the report, plus fifty-four
        ''' Decimal figures. There are 2 meals x 3 figures (total, under-limit count, percentage) x
        ''' 9 spans (day, month-to-date, year-to-date, periods 1 to 6), so 2 x 3 x 9 = 54.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Every figure is a Decimal, so arguments passed in the wrong order still compile and land
        ''' in the wrong field. Order: arguments 1-5 are the strings, 6-11 the day (lunch trio, then
        ''' dinner trio), 12-17 month-to-date, 18-23 year-to-date, 24-41 lunch periods 1 to 6, and
        ''' 42-59 dinner periods 1 to 6.
        ''' </summary>
        Public Sub New(ByVal country As System.String, ByVal state As System.String, ByVal area As System.String, ByVal entity As System.String, ByVal reportLevel As System.String, ByVal sOSLunchTotal As System.Decimal, ByVal sOSLunchUnderLimit As System.Decimal, ByVal sOSLunch As System.Decimal, ByVal sOSDinnerTotal As System.Decimal, ByVal sOSDinnerUnderLimit As System.Decimal, ByVal sOSDinner As System.Decimal, ByVal sOSLunchTotalMonthToDate As System.Decimal, ByVal sOSLunchUnderLimitMonthToDate As System.Decimal, ByVal sOSLunchMonthToDate As System.Decimal, ByVal sOSDinnerTotalMonthToDate As System.Decimal, ByVal sOSDinnerUnderLimitMonthToDate As System.Decimal, ByVal sOSDinnerMonthToDate As System.Decimal, ByVal sOSLunchTotalYearToDate As System.Decimal, ByVal sOSLunchUnderLimitYearToDate As System.Decimal, ByVal sOSLunchYearToDate As System.Decimal, ByVal sOSDinnerTotalYearToDate As System.Decimal, ByVal sOSDinnerUnderLimitYearToDate As System.Decimal, ByVal sOSDinnerYearToDate As System.Decimal, ByVal sOSLunchTotalPeriod1 As System.Decimal, ByVal sOSLunchUnderLimitPeriod1 As System.Decimal, ByVal sOSLunchPeriod1 As System.Decimal, ByVal sOSLunchTotalPeriod2 As System.Decimal, ByVal sOSLunchUnderLimitPeriod2 As System.Decimal, ByVal sOSLunchPeriod2 As System.Decimal, ByVal sOSLunchTotalPeriod3 As System.Decimal, ByVal sOSLunchUnderLimitPeriod3 As System.Decimal, ByVal sOSLunchPeriod3 As System.Decimal, ByVal sOSLunchTotalPeriod4 As System.Decimal, ByVal sOSLunchUnderLimitPeriod4 As System.Decimal, ByVal sOSLunchPeriod4 As System.Decimal, ByVal sOSLunchTotalPeriod5 As System.Decimal, ByVal sOSLunchUnderLimitPeriod5 As System.Decimal, ByVal sOSLunchPeriod5 As System.Decimal, ByVal sOSLunchTotalPeriod6 As System.Decimal, ByVal sOSLunchUnderLimitPeriod6 As System.Decimal, ByVal sOSLunchPeriod6 As System.Decimal, ByVal sOSDinnerTotalPeriod1 As System.Decimal, ByVal sOSDinnerUnderLimitPeriod1 As System.Decimal, ByVal sOSDinnerPeriod1 As System.Decimal, ByVal sOSDinnerTotalPeriod2 As System.Decimal, ByVal sOSDinnerUnderLimitPeriod2 As System.Decimal, ByVal sOSDinnerPeriod2 As System.Decimal, ByVal sOSDinnerTotalPeriod3 As System.Decimal, ByVal sOSDinnerUnderLimitPeriod3 As System.Decimal, ByVal sOSDinnerPeriod3 As System.Decimal, ByVal sOSDinnerTotalPeriod4 As System.Decimal, ByVal sOSDinnerUnderLimitPeriod4 As System.Decimal, ByVal sOSDinnerPeriod4 As System.Decimal, ByVal sOSDinnerTotalPeriod5 As System.Decimal, ByVal sOSDinnerUnderLimitPeriod5 As System.Decimal, ByVal sOSDinnerPeriod5 As System.Decimal, ByVal sOSDinnerTotalPeriod6 As System.Decimal, ByVal sOSDinnerUnderLimitPeriod6 As System.Decimal, ByVal sOSDinnerPeriod6 As System.Decimal)
            ' Strings are kept as passed, including Nothing. No trimming, case change or length
            ' check is applied.
            Me._country = country
            ' State is copied next to Country with no cross-check. A record may carry a State
            ' while Country is Nothing, or the reverse, and no constructor relates the five
            ' strings to one another.
            Me._state = state
            ' These are plain field writes, not property assignments, so no setter runs. The
            ' change test is skipped, OnPropertyChanged is not called, and _items stays Nothing
            ' until the first read of Items.
            Me._area = area
            ' The fields are written directly, so a derived class that overrides the Entity setter
            ' never sees the constructor's value pass through it. Only later assignments made
            ' through the property reach such an override.
            Me._entity = entity
            ' Under Option Strict On a String cannot be passed where a Decimal parameter is
            ' expected. A call that shifts a string into position 6 therefore fails to compile,
            ' but once every remaining argument is a Decimal no such check is left.
            Me._reportLevel = reportLevel
            ' Argument 6 is the first figure. Decimal keeps the scale it is given, so 120.00D
            ' prints as 120.00 and 120D prints as 120, even though the two compare equal.
            Me._sOSLunchTotal = sOSLunchTotal
            ' Argument 7 is not checked against argument 6. A total of 40 with an under-limit
            ' count of 55 is stored exactly as passed.
            Me._sOSLunchUnderLimit = sOSLunchUnderLimit
            ' Argument 8 is copied, not calculated. With a total of 40 and an under-limit count of
            ' 30, the class keeps whatever is passed here, whether 75, 0.75 or a number unrelated
            ' to the two counts.
            Me._sOSLunch = sOSLunch
            ' Argument 9 opens the day's dinner trio and comes directly after the lunch
            ' percentage. In the day, month-to-date and year-to-date blocks, lunch always precedes
            ' dinner.
            Me._sOSDinnerTotal = sOSDinnerTotal
            ' Argument 10 is the day's dinner under-limit count. No rule ties it to argument 9.
            Me._sOSDinnerUnderLimit = sOSDinnerUnderLimit
            ' Argument 11 closes the day block. Swapping arguments 11 and 12 compiles without
            ' complaint because both are Decimal, and the two values would land in each other's
            ' fields.
            Me._sOSDinner = sOSDinner
            ' Arguments 12 to 17 repeat the day layout for month-to-date: lunch total, under-limit
            ' count and percentage, then the same three for dinner.
            Me._sOSLunchTotalMonthToDate = sOSLunchTotalMonthToDate
            ' Argument 13 is the month-to-date lunch under-limit count.
            Me._sOSLunchUnderLimitMonthToDate = sOSLunchUnderLimitMonthToDate
            ' Argument 14 is the month-to-date lunch percentage, again stored without being
            ' derived.
            Me._sOSLunchMonthToDate = sOSLunchMonthToDate
            ' Argument 15 opens the month-to-date dinner trio.
            Me._sOSDinnerTotalMonthToDate = sOSDinnerTotalMonthToDate
            Me._sOSDinnerUnderLimitMonthToDate = sOSDinnerUnderLimitMonthToDate
            ' Argument 17 is the last month-to-date figure, and argument 18 starts the
            ' year-to-date block.
            Me._sOSDinnerMonthToDate = sOSDinnerMonthToDate
            ' Arguments 18 to 23 use the same six-slot layout for year-to-date. Within a block, a
            ' figure's argument number is the block's first argument plus its slot offset, so the
            ' year-to-date dinner under-limit count is 18 + 4 = 22.
            Me._sOSLunchTotalYearToDate = sOSLunchTotalYearToDate
            Me._sOSLunchUnderLimitYearToDate = sOSLunchUnderLimitYearToDate
            ' Argument 20 is the year-to-date lunch percentage.
            Me._sOSLunchYearToDate = sOSLunchYearToDate
            ' Argument 21 opens the year-to-date dinner trio.
            Me._sOSDinnerTotalYearToDate = sOSDinnerTotalYearToDate
            Me._sOSDinnerUnderLimitYearToDate = sOSDinnerUnderLimitYearToDate
            ' Argument 23 ends the blocks that interleave lunch and dinner. From argument 24 on,
            ' the layout changes: all six lunch periods come first, then all six dinner periods.
            Me._sOSDinnerYearToDate = sOSDinnerYearToDate
            ' Within each span the order is total, under-limit count, then percentage. That order
            ' holds for every group of three.
            Me._sOSLunchTotalPeriod1 = sOSLunchTotalPeriod1
            ' Lunch period p starts at argument 24 + 3 × (p − 1). Period 1 therefore holds
            ' arguments 24 to 26, and this count is argument 25.
            Me._sOSLunchUnderLimitPeriod1 = sOSLunchUnderLimitPeriod1
            ' Argument 26 is the period 1 lunch percentage.
            Me._sOSLunchPeriod1 = sOSLunchPeriod1
            ' Lunch period 2 starts at 24 + 3 × 1 = 27, so it spans arguments 27 to 29.
            Me._sOSLunchTotalPeriod2 = sOSLunchTotalPeriod2
            Me._sOSLunchUnderLimitPeriod2 = sOSLunchUnderLimitPeriod2
            Me._sOSLunchPeriod2 = sOSLunchPeriod2
            ' Lunch period 3 starts at 24 + 3 × 2 = 30.
            Me._sOSLunchTotalPeriod3 = sOSLunchTotalPeriod3
            Me._sOSLunchUnderLimitPeriod3 = sOSLunchUnderLimitPeriod3
            Me._sOSLunchPeriod3 = sOSLunchPeriod3
            ' Lunch period 4 starts at 24 + 3 × 3 = 33, so its total is argument 33.
            Me._sOSLunchTotalPeriod4 = sOSLunchTotalPeriod4
            Me._sOSLunchUnderLimitPeriod4 = sOSLunchUnderLimitPeriod4
            Me._sOSLunchPeriod4 = sOSLunchPeriod4
            ' Lunch period 5 starts at 24 + 3 × 4 = 36.
            Me._sOSLunchTotalPeriod5 = sOSLunchTotalPeriod5
            Me._sOSLunchUnderLimitPeriod5 = sOSLunchUnderLimitPeriod5
            Me._sOSLunchPeriod5 = sOSLunchPeriod5
            ' Lunch period 6 starts at 24 + 3 × 5 = 39. With the under-limit count at 40 and the
            ' percentage at 41, this finishes the lunch periods.
            Me._sOSLunchTotalPeriod6 = sOSLunchTotalPeriod6
            Me._sOSLunchUnderLimitPeriod6 = sOSLunchUnderLimitPeriod6
            ' Argument 41 is the last lunch figure. The next argument belongs to dinner period 1,
            ' so a caller who writes a seventh lunch group shifts every dinner value by three
            ' places.
            Me._sOSLunchPeriod6 = sOSLunchPeriod6
            ' The dinner periods follow here, again period 1 to 6, each as total, under-limit
            ' count, percentage.
            Me._sOSDinnerTotalPeriod1 = sOSDinnerTotalPeriod1
            ' Dinner period p starts at argument 42 + 3 × (p − 1). Period 1's total is argument 42
            ' and its under-limit count is argument 43.
            Me._sOSDinnerUnderLimitPeriod1 = sOSDinnerUnderLimitPeriod1
            Me._sOSDinnerPeriod1 = sOSDinnerPeriod1
            ' Dinner period 2 starts at 42 + 3 × 1 = 45.
            Me._sOSDinnerTotalPeriod2 = sOSDinnerTotalPeriod2
            Me._sOSDinnerUnderLimitPeriod2 = sOSDinnerUnderLimitPeriod2
            Me._sOSDinnerPeriod2 = sOSDinnerPeriod2
            ' Dinner period 3 starts at 42 + 3 × 2 = 48.
            Me._sOSDinnerTotalPeriod3 = sOSDinnerTotalPeriod3
            Me._sOSDinnerUnderLimitPeriod3 = sOSDinnerUnderLimitPeriod3
            Me._sOSDinnerPeriod3 = sOSDinnerPeriod3
            ' Dinner period 4 starts at 42 + 3 × 3 = 51.
            Me._sOSDinnerTotalPeriod4 = sOSDinnerTotalPeriod4
            Me._sOSDinnerUnderLimitPeriod4 = sOSDinnerUnderLimitPeriod4
            Me._sOSDinnerPeriod4 = sOSDinnerPeriod4
            ' Dinner period 5 starts at 42 + 3 × 4 = 54.
            Me._sOSDinnerTotalPeriod5 = sOSDinnerTotalPeriod5
            Me._sOSDinnerUnderLimitPeriod5 = sOSDinnerUnderLimitPeriod5
            Me._sOSDinnerPeriod5 = sOSDinnerPeriod5
            ' Dinner period 6 starts at 42 + 3 × 5 = 57, so this total is argument 57.
            Me._sOSDinnerTotalPeriod6 = sOSDinnerTotalPeriod6
            Me._sOSDinnerUnderLimitPeriod6 = sOSDinnerUnderLimitPeriod6
            ' Argument 59 is the final parameter. A new figure needs matching changes in this
            ' constructor, the DataRow and IDictionary constructors, Items, PropertyInformation
            ' and Empty, because none of these lists is generated from another.
            Me._sOSDinnerPeriod6 = sOSDinnerPeriod6
        End Sub

        ''' <summary>
        ''' Builds the record from a DataRow whose column names match the property names below. Each
        ''' read passes a fallback as its third argument: Nothing for the five strings and zero for
        ''' the figures.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            ' The string fallback on this path is Nothing, while the IDictionary constructor
            ' passes String.Empty for the same keys. Code that tests for an absent Country, State,
            ' Area, Entity or ReportLevel has to accept both.
            Me._country = DataHelper.TryGetValueFromRow(Of System.String)(row, "Country", Nothing)
            ' The type argument asks the helper for a String. How a column holding another type is
            ' handled is decided inside DataHelper, not in this class.
            Me._state = DataHelper.TryGetValueFromRow(Of System.String)(row, "State", Nothing)
            ' Each read writes only its own field, so the order of these lines does not change the
            ' result. They follow the positional constructor so that the three constructor bodies,
            ' Items and PropertyInformation can be compared entry by entry.
            Me._area = DataHelper.TryGetValueFromRow(Of System.String)(row, "Area", Nothing)
            ' Only the named columns are read. Any other column in the row is ignored, and nothing
            ' is written back to the row.
            Me._entity = DataHelper.TryGetValueFromRow(Of System.String)(row, "Entity", Nothing)
            ' ReportLevel is the last string read. The record leaves this constructor with _items
            ' still Nothing, so the first Items read is built from exactly these field values.
            Me._reportLevel = DataHelper.TryGetValueFromRow(Of System.String)(row, "ReportLevel", Nothing)
            ' The compiler does not link these column-name literals to the property names. A
            ' renamed property keeps reading the old column name until the literal is changed too.
            Me._sOSLunchTotal = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchTotal", New Decimal)
            ' New Decimal is the zero value, the same number as the Decimal.Zero assigned in
            ' Empty. The two compare equal through Decimal.Equals.
            Me._sOSLunchUnderLimit = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchUnderLimit", New Decimal)
            ' The percentage column is taken as delivered. Nothing here recomputes it from the two
            ' counts read just above, so a row whose percentage disagrees with its counts keeps
            ' the disagreement.
            Me._sOSLunch = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunch", New Decimal)
            ' The day's dinner columns follow the lunch trio, matching positional arguments 9 to
            ' 11.
            Me._sOSDinnerTotal = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerTotal", New Decimal)
            Me._sOSDinnerUnderLimit = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerUnderLimit", New Decimal)
            Me._sOSDinner = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinner", New Decimal)
            ' Month-to-date column names put MonthToDate after the figure name, as in
            ' SOSLunchTotalMonthToDate. A column spelled with the suffix elsewhere does not match
            ' this literal.
            Me._sOSLunchTotalMonthToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchTotalMonthToDate", New Decimal)
            Me._sOSLunchUnderLimitMonthToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchUnderLimitMonthToDate", New Decimal)
            Me._sOSLunchMonthToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchMonthToDate", New Decimal)
            ' These three reads cover the month-to-date dinner trio, arguments 15 to 17 in the
            ' positional constructor.
            Me._sOSDinnerTotalMonthToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerTotalMonthToDate", New Decimal)
            Me._sOSDinnerUnderLimitMonthToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerUnderLimitMonthToDate", New Decimal)
            Me._sOSDinnerMonthToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerMonthToDate", New Decimal)
            ' Year-to-date columns follow the same suffix rule, with YearToDate at the end.
            Me._sOSLunchTotalYearToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchTotalYearToDate", New Decimal)
            Me._sOSLunchUnderLimitYearToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchUnderLimitYearToDate", New Decimal)
            Me._sOSLunchYearToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchYearToDate", New Decimal)
            Me._sOSDinnerTotalYearToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerTotalYearToDate", New Decimal)
            Me._sOSDinnerUnderLimitYearToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerUnderLimitYearToDate", New Decimal)
            Me._sOSDinnerYearToDate = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerYearToDate", New Decimal)
            ' Period column names end in a single digit from 1 to 6 with no separator. The day
            ' figures, such as SOSLunchTotal, carry no span suffix at all.
            Me._sOSLunchTotalPeriod1 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchTotalPeriod1", New Decimal)
            Me._sOSLunchUnderLimitPeriod1 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchUnderLimitPeriod1", New Decimal)
            ' A percentage name drops both Total and UnderLimit. SOSLunchPeriod1 is the
            ' percentage, while SOSLunchTotalPeriod1 and SOSLunchUnderLimitPeriod1 are the counts.
            Me._sOSLunchPeriod1 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchPeriod1", New Decimal)
            Me._sOSLunchTotalPeriod2 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchTotalPeriod2", New Decimal)
            Me._sOSLunchUnderLimitPeriod2 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchUnderLimitPeriod2", New Decimal)
            Me._sOSLunchPeriod2 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchPeriod2", New Decimal)
            Me._sOSLunchTotalPeriod3 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchTotalPeriod3", New Decimal)
            Me._sOSLunchUnderLimitPeriod3 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchUnderLimitPeriod3", New Decimal)
            Me._sOSLunchPeriod3 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchPeriod3", New Decimal)
            Me._sOSLunchTotalPeriod4 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchTotalPeriod4", New Decimal)
            Me._sOSLunchUnderLimitPeriod4 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchUnderLimitPeriod4", New Decimal)
            Me._sOSLunchPeriod4 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchPeriod4", New Decimal)
            Me._sOSLunchTotalPeriod5 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchTotalPeriod5", New Decimal)
            Me._sOSLunchUnderLimitPeriod5 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchUnderLimitPeriod5", New Decimal)
            Me._sOSLunchPeriod5 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchPeriod5", New Decimal)
            Me._sOSLunchTotalPeriod6 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchTotalPeriod6", New Decimal)
            Me._sOSLunchUnderLimitPeriod6 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchUnderLimitPeriod6", New Decimal)
            Me._sOSLunchPeriod6 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSLunchPeriod6", New Decimal)
            ' Dinner period columns begin only after all six lunch periods, mirroring the
            ' positional constructor from argument 42 on.
            Me._sOSDinnerTotalPeriod1 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerTotalPeriod1", New Decimal)
            Me._sOSDinnerUnderLimitPeriod1 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerUnderLimitPeriod1", New Decimal)
            Me._sOSDinnerPeriod1 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerPeriod1", New Decimal)
            Me._sOSDinnerTotalPeriod2 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerTotalPeriod2", New Decimal)
            Me._sOSDinnerUnderLimitPeriod2 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerUnderLimitPeriod2", New Decimal)
            Me._sOSDinnerPeriod2 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerPeriod2", New Decimal)
            Me._sOSDinnerTotalPeriod3 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerTotalPeriod3", New Decimal)
            Me._sOSDinnerUnderLimitPeriod3 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerUnderLimitPeriod3", New Decimal)
            Me._sOSDinnerPeriod3 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerPeriod3", New Decimal)
            Me._sOSDinnerTotalPeriod4 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerTotalPeriod4", New Decimal)
            Me._sOSDinnerUnderLimitPeriod4 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerUnderLimitPeriod4", New Decimal)
            Me._sOSDinnerPeriod4 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerPeriod4", New Decimal)
            Me._sOSDinnerTotalPeriod5 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerTotalPeriod5", New Decimal)
            Me._sOSDinnerUnderLimitPeriod5 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerUnderLimitPeriod5", New Decimal)
            Me._sOSDinnerPeriod5 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerPeriod5", New Decimal)
            Me._sOSDinnerTotalPeriod6 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerTotalPeriod6", New Decimal)
            Me._sOSDinnerUnderLimitPeriod6 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerUnderLimitPeriod6", New Decimal)
            ' This is the 54th figure read. Together with the five strings, the record holds the
            ' same 59 values the positional constructor takes.
            Me._sOSDinnerPeriod6 = DataHelper.TryGetValueFromRow(Of System.Decimal)(row, "SOSDinnerPeriod6", New Decimal)
        End Sub

        ''' <summary>
        ''' Builds the record from a non-generic IDictionary keyed by the same names as Items.
        ''' Dictionary(Of String, Object) implements IDictionary, so passing another record's Items
        ''' yields a second record with the same values, its own fields and no cached Items.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' String.Empty is the string fallback on this path, unlike the DataRow constructor.
            Me._country = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Country", String.Empty)
            ' Apart from the string fallback, each read here mirrors the DataRow constructor line
            ' for line with the same key literal, so renaming a property means editing both
            ' bodies.
            Me._state = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "State", String.Empty)
            Me._area = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Area", String.Empty)
            Me._entity = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Entity", String.Empty)
            ' ReportLevel closes the string reads on this path too. From here on the reads use
            ' Decimal as the type argument.
            Me._reportLevel = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "ReportLevel", String.Empty)
            ' Figures fall back to zero here, the same as on the DataRow path. A key that is
            ' absent and a key that holds 0 therefore give the same result.
            Me._sOSLunchTotal = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchTotal", New Decimal)
            ' These keys are the same literals Items uses. When another record's Items is passed
            ' in, each of these reads finds a boxed Decimal under its key.
            Me._sOSLunchUnderLimit = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchUnderLimit", New Decimal)
            Me._sOSLunch = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunch", New Decimal)
            ' The day's dinner keys follow the lunch trio, as on the DataRow path.
            Me._sOSDinnerTotal = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerTotal", New Decimal)
            Me._sOSDinnerUnderLimit = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerUnderLimit", New Decimal)
            Me._sOSDinner = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinner", New Decimal)
            ' Month-to-date keys begin here, in the same lunch-then-dinner order as the day keys.
            Me._sOSLunchTotalMonthToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchTotalMonthToDate", New Decimal)
            Me._sOSLunchUnderLimitMonthToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchUnderLimitMonthToDate", New Decimal)
            Me._sOSLunchMonthToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchMonthToDate", New Decimal)
            Me._sOSDinnerTotalMonthToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerTotalMonthToDate", New Decimal)
            Me._sOSDinnerUnderLimitMonthToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerUnderLimitMonthToDate", New Decimal)
            Me._sOSDinnerMonthToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerMonthToDate", New Decimal)
            ' Year-to-date keys begin here.
            Me._sOSLunchTotalYearToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchTotalYearToDate", New Decimal)
            Me._sOSLunchUnderLimitYearToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchUnderLimitYearToDate", New Decimal)
            Me._sOSLunchYearToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchYearToDate", New Decimal)
            Me._sOSDinnerTotalYearToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerTotalYearToDate", New Decimal)
            Me._sOSDinnerUnderLimitYearToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerUnderLimitYearToDate", New Decimal)
            Me._sOSDinnerYearToDate = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerYearToDate", New Decimal)
            ' Lunch period keys begin here and run through period 6 before any dinner period key
            ' appears.
            Me._sOSLunchTotalPeriod1 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchTotalPeriod1", New Decimal)
            Me._sOSLunchUnderLimitPeriod1 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchUnderLimitPeriod1", New Decimal)
            Me._sOSLunchPeriod1 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchPeriod1", New Decimal)
            Me._sOSLunchTotalPeriod2 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchTotalPeriod2", New Decimal)
            Me._sOSLunchUnderLimitPeriod2 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchUnderLimitPeriod2", New Decimal)
            Me._sOSLunchPeriod2 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchPeriod2", New Decimal)
            Me._sOSLunchTotalPeriod3 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchTotalPeriod3", New Decimal)
            Me._sOSLunchUnderLimitPeriod3 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchUnderLimitPeriod3", New Decimal)
            Me._sOSLunchPeriod3 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchPeriod3", New Decimal)
            Me._sOSLunchTotalPeriod4 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchTotalPeriod4", New Decimal)
            Me._sOSLunchUnderLimitPeriod4 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchUnderLimitPeriod4", New Decimal)
            Me._sOSLunchPeriod4 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchPeriod4", New Decimal)
            Me._sOSLunchTotalPeriod5 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchTotalPeriod5", New Decimal)
            Me._sOSLunchUnderLimitPeriod5 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchUnderLimitPeriod5", New Decimal)
            Me._sOSLunchPeriod5 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchPeriod5", New Decimal)
            Me._sOSLunchTotalPeriod6 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchTotalPeriod6", New Decimal)
            Me._sOSLunchUnderLimitPeriod6 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchUnderLimitPeriod6", New Decimal)
            Me._sOSLunchPeriod6 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSLunchPeriod6", New Decimal)
            ' Dinner period keys begin here, matching positional argument 42 onward.
            Me._sOSDinnerTotalPeriod1 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerTotalPeriod1", New Decimal)
            Me._sOSDinnerUnderLimitPeriod1 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerUnderLimitPeriod1", New Decimal)
            Me._sOSDinnerPeriod1 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerPeriod1", New Decimal)
            Me._sOSDinnerTotalPeriod2 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerTotalPeriod2", New Decimal)
            Me._sOSDinnerUnderLimitPeriod2 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerUnderLimitPeriod2", New Decimal)
            Me._sOSDinnerPeriod2 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerPeriod2", New Decimal)
            Me._sOSDinnerTotalPeriod3 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerTotalPeriod3", New Decimal)
            Me._sOSDinnerUnderLimitPeriod3 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerUnderLimitPeriod3", New Decimal)
            Me._sOSDinnerPeriod3 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerPeriod3", New Decimal)
            Me._sOSDinnerTotalPeriod4 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerTotalPeriod4", New Decimal)
            Me._sOSDinnerUnderLimitPeriod4 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerUnderLimitPeriod4", New Decimal)
            Me._sOSDinnerPeriod4 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerPeriod4", New Decimal)
            Me._sOSDinnerTotalPeriod5 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerTotalPeriod5", New Decimal)
            Me._sOSDinnerUnderLimitPeriod5 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerUnderLimitPeriod5", New Decimal)
            Me._sOSDinnerPeriod5 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerPeriod5", New Decimal)
            Me._sOSDinnerTotalPeriod6 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerTotalPeriod6", New Decimal)
            Me._sOSDinnerUnderLimitPeriod6 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerUnderLimitPeriod6", New Decimal)
            ' Like the DataRow constructor, this leaves _items as Nothing. Items built after this
            ' call reflect the values read here, not the dictionary that was passed in.
            Me._sOSDinnerPeriod6 = DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "SOSDinnerPeriod6", New Decimal)
        End Sub

        ''' <summary>
        ''' XmlSerializer cannot handle types that implement IDictionary, such as Dictionary(Of
        ''' String, Object). Without XmlIgnore, creating a serializer for this class would fail, so
        ''' the attribute keeps this property out of the XML form.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' This is a lazy cache. It is built on the first read after construction, or after
                ' any setter that actually changed a value. It then returns the same dictionary
                ' instance until the next such change.
                If _items Is Nothing Then
                    ' Values are boxed into a new dictionary when it is built, so it holds a
                    ' snapshot. Writing into the returned dictionary changes only the cache, never
                    ' the properties, and the edit lasts until a setter drops the cache.
                    _items = New Dictionary(Of String, Object)
                    ' Dictionary.Add throws ArgumentException on a repeated key, so each name may
                    ' appear only once. The keys are spelled like the properties and like the
                    ' constructor column names, which lets Items be fed back into the IDictionary
                    ' constructor.
                    _items.Add("Country", _country)
                    ' Dictionary(Of String, Object) accepts Nothing as a value. A State of Nothing
                    ' is therefore stored under its key rather than left out, and
                    ' ContainsKey("State") is True in both cases.
                    _items.Add("State", _state)
                    ' Area is added even when it is Nothing or String.Empty. The dictionary does
                    ' not distinguish a filled location from a blank one by key presence.
                    _items.Add("Area", _area)
                    _items.Add("Entity", _entity)
                    ' ReportLevel is the fifth and last string entry. Every entry after it holds a
                    ' boxed Decimal.
                    _items.Add("ReportLevel", _reportLevel)
                    ' Entries are added in the positional constructor order. The framework does
                    ' not promise that Dictionary enumerates in insertion order, so a lookup by
                    ' key is what stays stable.
                    _items.Add("SOSLunchTotal", _sOSLunchTotal)
                    ' Each Decimal is boxed into Object from here on. A reader must unbox with
                    ' CDec or DirectCast(..., Decimal), because DirectCast(..., Integer) on a
                    ' boxed Decimal throws InvalidCastException.
                    _items.Add("SOSLunchUnderLimit", _sOSLunchUnderLimit)
                    ' The key is the property name, not the field name. Items("SOSLunch") finds
                    ' this entry, while Items("_sOSLunch") does not.
                    _items.Add("SOSLunch", _sOSLunch)
                    _items.Add("SOSDinnerTotal", _sOSDinnerTotal)
                    _items.Add("SOSDinnerUnderLimit", _sOSDinnerUnderLimit)
                    ' The dictionary uses the default String comparer, which is case-sensitive.
                    ' Items("SOSDinner") finds this entry, but Items("sosdinner") throws
                    ' KeyNotFoundException.
                    _items.Add("SOSDinner", _sOSDinner)
                    ' The month-to-date entries begin here, six in total.
                    _items.Add("SOSLunchTotalMonthToDate", _sOSLunchTotalMonthToDate)
                    _items.Add("SOSLunchUnderLimitMonthToDate", _sOSLunchUnderLimitMonthToDate)
                    _items.Add("SOSLunchMonthToDate", _sOSLunchMonthToDate)
                    _items.Add("SOSDinnerTotalMonthToDate", _sOSDinnerTotalMonthToDate)
                    _items.Add("SOSDinnerUnderLimitMonthToDate", _sOSDinnerUnderLimitMonthToDate)
                    _items.Add("SOSDinnerMonthToDate", _sOSDinnerMonthToDate)
                    ' The year-to-date entries begin here, six in total.
                    _items.Add("SOSLunchTotalYearToDate", _sOSLunchTotalYearToDate)
                    _items.Add("SOSLunchUnderLimitYearToDate", _sOSLunchUnderLimitYearToDate)
                    _items.Add("SOSLunchYearToDate", _sOSLunchYearToDate)
                    _items.Add("SOSDinnerTotalYearToDate", _sOSDinnerTotalYearToDate)
                    _items.Add("SOSDinnerUnderLimitYearToDate", _sOSDinnerUnderLimitYearToDate)
                    _items.Add("SOSDinnerYearToDate", _sOSDinnerYearToDate)
                    ' Lunch period entries start here, three per period, 18 in all.
                    _items.Add("SOSLunchTotalPeriod1", _sOSLunchTotalPeriod1)
                    _items.Add("SOSLunchUnderLimitPeriod1", _sOSLunchUnderLimitPeriod1)
                    _items.Add("SOSLunchPeriod1", _sOSLunchPeriod1)
                    _items.Add("SOSLunchTotalPeriod2", _sOSLunchTotalPeriod2)
                    _items.Add("SOSLunchUnderLimitPeriod2", _sOSLunchUnderLimitPeriod2)
                    _items.Add("SOSLunchPeriod2", _sOSLunchPeriod2)
                    _items.Add("SOSLunchTotalPeriod3", _sOSLunchTotalPeriod3)
                    _items.Add("SOSLunchUnderLimitPeriod3", _sOSLunchUnderLimitPeriod3)
                    _items.Add("SOSLunchPeriod3", _sOSLunchPeriod3)
                    _items.Add("SOSLunchTotalPeriod4", _sOSLunchTotalPeriod4)
                    _items.Add("SOSLunchUnderLimitPeriod4", _sOSLunchUnderLimitPeriod4)
                    _items.Add("SOSLunchPeriod4", _sOSLunchPeriod4)
                    _items.Add("SOSLunchTotalPeriod5", _sOSLunchTotalPeriod5)
                    _items.Add("SOSLunchUnderLimitPeriod5", _sOSLunchUnderLimitPeriod5)
                    _items.Add("SOSLunchPeriod5", _sOSLunchPeriod5)
                    _items.Add("SOSLunchTotalPeriod6", _sOSLunchTotalPeriod6)
                    _items.Add("SOSLunchUnderLimitPeriod6", _sOSLunchUnderLimitPeriod6)
                    _items.Add("SOSLunchPeriod6", _sOSLunchPeriod6)
                    ' Dinner period entries start here, again 18 in all.
                    _items.Add("SOSDinnerTotalPeriod1", _sOSDinnerTotalPeriod1)
                    _items.Add("SOSDinnerUnderLimitPeriod1", _sOSDinnerUnderLimitPeriod1)
                    _items.Add("SOSDinnerPeriod1", _sOSDinnerPeriod1)
                    _items.Add("SOSDinnerTotalPeriod2", _sOSDinnerTotalPeriod2)
                    _items.Add("SOSDinnerUnderLimitPeriod2", _sOSDinnerUnderLimitPeriod2)
                    _items.Add("SOSDinnerPeriod2", _sOSDinnerPeriod2)
                    _items.Add("SOSDinnerTotalPeriod3", _sOSDinnerTotalPeriod3)
                    _items.Add("SOSDinnerUnderLimitPeriod3", _sOSDinnerUnderLimitPeriod3)
                    _items.Add("SOSDinnerPeriod3", _sOSDinnerPeriod3)
                    _items.Add("SOSDinnerTotalPeriod4", _sOSDinnerTotalPeriod4)
                    _items.Add("SOSDinnerUnderLimitPeriod4", _sOSDinnerUnderLimitPeriod4)
                    _items.Add("SOSDinnerPeriod4", _sOSDinnerPeriod4)
                    _items.Add("SOSDinnerTotalPeriod5", _sOSDinnerTotalPeriod5)
                    _items.Add("SOSDinnerUnderLimitPeriod5", _sOSDinnerUnderLimitPeriod5)
                    _items.Add("SOSDinnerPeriod5", _sOSDinnerPeriod5)
                    _items.Add("SOSDinnerTotalPeriod6", _sOSDinnerTotalPeriod6)
                    _items.Add("SOSDinnerUnderLimitPeriod6", _sOSDinnerUnderLimitPeriod6)
                    ' After this Add the dictionary holds 59 entries, 5 strings and 54 figures.
                    ' That is the same count as the positional constructor's arguments and
                    ' PropertyInformation's entries.
                    _items.Add("SOSDinnerPeriod6", _sOSDinnerPeriod6)
                End If
                ' A caller that keeps this reference keeps the old snapshot after a setter runs.
                ' The setter replaces the cache instead of updating the existing dictionary.
                Return _items
            End Get
        End Property

#Region " Properties "

        ''' <summary>
        ''' Country is the first of five string properties that share one change test.
        ''' </summary>
        Public Overridable Property Country() As System.String
            Get
                ' The getter only returns the field, so reading a property never builds or drops
                ' the Items cache. A derived override of this getter changes what callers see
                ' through Country, but Items still reads _country directly.
                Return Me._country
            End Get
            Set(ByVal value As System.String)
                ' AndAlso binds tighter than OrElse, so this reads as three cases: old is Nothing
                ' and new is set; new is set and differs from old; or new is Nothing and old is
                ' set. Equals is reached only when both are non-Nothing. When old is Nothing the
                ' first case short-circuits, and when new is Nothing the second case stops at
                ' value IsNot Nothing.
                If Me._country Is Nothing Andalso value IsNot Nothing _
                    OrElse value IsNot Nothing AndAlso Not Me._country.Equals(value) _
                    OrElse value Is Nothing AndAlso Me._country IsNot Nothing Then

                    ' The field is written before OnPropertyChanged, so anything run from that
                    ' call that reads Country gets the new value.
                    Me._country = value
                    ' The compiler does not check this literal against the property name. Renaming
                    ' the property requires changing the literal as well.
                    ' The cache is dropped before OnPropertyChanged, so anything run from that call
                    ' that reads Items gets the new value.
                    Me._items = Nothing
                    Me.OnPropertyChanged("Country")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Hides the backing field from debugger variable windows so only the property is listed.
        ''' The same attribute is on every backing field except _items.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _country As System.String


        ''' <summary>
        ''' Same Nothing-aware ordinal change test as Country. A real change notifies with "State"
        ''' and drops the Items cache.
        ''' </summary>
        Public Overridable Property State() As System.String
            Get
                ' The getter returns Nothing when the field was never set, or when the DataRow
                ' constructor stored its fallback. The IDictionary constructor would give
                ' String.Empty in the same situation.
                Return Me._state
            End Get
            Set(ByVal value As System.String)
                ' Trace with old "WA" and new "WA". Case one fails because old is set, case two
                ' has value set but Equals returns True, and case three fails because value is
                ' set. No field write, cache drop or notification happens.
                If Me._state Is Nothing Andalso value IsNot Nothing _
                    OrElse value IsNot Nothing AndAlso Not Me._state.Equals(value) _
                    OrElse value Is Nothing AndAlso Me._state IsNot Nothing Then

                    ' Strings are immutable, so storing the caller's reference cannot let later
                    ' code change State behind the setter's back.
                    Me._state = value
                    ' The cache is dropped rather than patched, so the next Items read rebuilds
                    ' all 59 entries, not just State.
                    Me._items = Nothing
                    ' The literal must match the property name exactly. A listener comparing names
                    ' receives "State", not "_state".
                    Me.OnPropertyChanged("State")
                End If
            End Set
        End Property
        ''' <summary>
        ''' DebuggerBrowsable only changes debugger display. Reflection and binary serialization
        ''' still see the field as usual.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _state As System.String


        ''' <summary>
        ''' Same change test as Country. An assignment equal to the stored text, including Nothing
        ''' over Nothing, raises nothing.
        ''' </summary>
        Public Overridable Property Area() As System.String
            Get
                ' As with the other strings, the value comes back exactly as stored, with no
                ' trimming or case change.
                Return Me._area
            End Get
            Set(ByVal value As System.String)
                ' Trace with old "North" and new Nothing. Case one fails because old is set, case
                ' two stops at value IsNot Nothing, and case three is True, so Area becomes
                ' Nothing and the change is raised.
                If Me._area Is Nothing Andalso value IsNot Nothing _
                    OrElse value IsNot Nothing AndAlso Not Me._area.Equals(value) _
                    OrElse value Is Nothing AndAlso Me._area IsNot Nothing Then

                    ' The field is written only when the test above passes, so repeated identical
                    ' assignments leave it untouched.
                    Me._area = value
                    Me._items = Nothing
                    ' Raised only after a real change. Clearing Area from "North" to Nothing
                    ' raises it once, and a second Nothing raises nothing.
                    Me.OnPropertyChanged("Area")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _area As System.String


        ''' <summary>
        ''' Same change test as Country. Entity is stored as given and is not compared with Country,
        ''' State or Area.
        ''' </summary>
        Public Overridable Property Entity() As System.String
            Get
                ' No setter or constructor relates Entity to ReportLevel. The getter returns
                ' whatever was last stored.
                Return Me._entity
            End Get
            Set(ByVal value As System.String)
                ' Trace with old Nothing and new String.Empty. Case one is True at once, so moving
                ' from Nothing to "" counts as a change even though both may show as blank.
                If Me._entity Is Nothing Andalso value IsNot Nothing _
                    OrElse value IsNot Nothing AndAlso Not Me._entity.Equals(value) _
                    OrElse value Is Nothing AndAlso Me._entity IsNot Nothing Then

                    ' Only this field changes. Country, State and Area keep their values when
                    ' Entity is set.
                    Me._entity = value
                    Me._items = Nothing
                    ' Each string property raises its own name. Setting all five strings to new
                    ' values produces five separate notifications.
                    Me.OnPropertyChanged("Entity")
                End If
            End Set
        End Property
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _entity As System.String


        ''' <summary>
        ''' The class does not interpret ReportLevel and does not check it against which of Country,
        ''' State, Area and Entity are filled; it is stored and compared as plain text.
        ''' </summary>
        Public Overridable Property ReportLevel() As System.String
            Get
                ' ReportLevel is returned as stored. The class draws no conclusion from it about
                ' which location fields should be filled.
                Return Me._reportLevel
            End Get
            Set(ByVal value As System.String)
                ' String.Equals here is ordinal and case-sensitive. Old "Store" with new "STORE"
                ' makes case two True and raises a change, and so does a new "Store " with a
                ' trailing space.
                If Me._reportLevel Is Nothing Andalso value IsNot Nothing _
                    OrElse value IsNot Nothing AndAlso Not Me._reportLevel.Equals(value) _
                    OrElse value Is Nothing AndAlso Me._reportLevel IsNot Nothing Then

                    ' As in every setter, the new value is stored before the cache drop and the
                    ' notification, so neither sees a stale ReportLevel.
                    Me._reportLevel = value
                    Me._items = Nothing
                    ' "ReportLevel" is the last of the five string notification names.
                    Me.OnPropertyChanged("ReportLevel")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Like the other string fields, this starts as Nothing; only the Decimal fields have
        ''' explicit initializers.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _reportLevel As System.String


        ''' <summary>
        ''' SOSLunchTotal is the first of the fifty-four Decimal properties. All of them use the
        ''' change test below and differ only in field and name.
        ''' </summary>
        Public Overridable Property SOSLunchTotal() As System.Decimal
            Get
                ' Decimal is a value type, so the caller gets a copy. Changing that copy alters
                ' neither the field nor the Items cache.
                Return Me._sOSLunchTotal
            End Get
            Set(ByVal value As System.Decimal)
                ' Under the language rules, Is and IsNot take only reference operands, so CObj
                ' boxes the Decimal to let the string template compile. A boxed Decimal is never
                ' Nothing, so the first and third cases are always False and only Not Equals
                ' decides.
                If CObj(Me._sOSLunchTotal) Is Nothing Andalso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchTotal.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchTotal) IsNot Nothing Then

                    ' As with the strings, the field is set and the cache is dropped before
                    ' OnPropertyChanged.
                    Me._sOSLunchTotal = value
                    ' Dropping the cache here means an Items dictionary obtained before this
                    ' assignment still shows the old SOSLunchTotal.
                    Me._items = Nothing
                    ' The notification carries only the name. A listener reads SOSLunchTotal back
                    ' to get the new value, which is already in the field at this point.
                    Me.OnPropertyChanged("SOSLunchTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' The backing fields for all fifty-four figures are declared together here, in positional
        ''' constructor order. New Decimal is zero, the same as a Decimal field's default. These
        ''' initializers run before any constructor body, so each constructor starts from zero.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchTotal As System.Decimal = New Decimal
        ''' <summary>
        ''' _sOSLunchUnderLimit backs argument 7. Like every figure field, it starts at zero before
        ''' any constructor body runs.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchUnderLimit As System.Decimal = New Decimal
        ''' <summary>
        ''' _sOSLunch backs argument 8, the day's lunch percentage.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunch As System.Decimal = New Decimal
        ''' <summary>
        ''' The day's dinner trio fields follow, backing arguments 9 to 11.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerTotal As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerUnderLimit As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinner As System.Decimal = New Decimal
        ''' <summary>
        ''' The month-to-date fields begin here and back arguments 12 to 17.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchTotalMonthToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchUnderLimitMonthToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchMonthToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerTotalMonthToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerUnderLimitMonthToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerMonthToDate As System.Decimal = New Decimal
        ''' <summary>
        ''' The year-to-date fields begin here and back arguments 18 to 23.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchTotalYearToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchUnderLimitYearToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchYearToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerTotalYearToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerUnderLimitYearToDate As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerYearToDate As System.Decimal = New Decimal
        ''' <summary>
        ''' The lunch period fields begin here, three per period, backing arguments 24 to 41.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchTotalPeriod1 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchUnderLimitPeriod1 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchPeriod1 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchTotalPeriod2 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchUnderLimitPeriod2 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchPeriod2 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchTotalPeriod3 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchUnderLimitPeriod3 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchPeriod3 As System.Decimal = New Decimal
        ''' <summary>
        ''' Lunch period 4 fields back arguments 33 to 35.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchTotalPeriod4 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchUnderLimitPeriod4 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchPeriod4 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchTotalPeriod5 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchUnderLimitPeriod5 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchPeriod5 As System.Decimal = New Decimal
        ''' <summary>
        ''' Lunch period 6 fields back arguments 39 to 41, the last lunch values.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchTotalPeriod6 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchUnderLimitPeriod6 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSLunchPeriod6 As System.Decimal = New Decimal
        ''' <summary>
        ''' The dinner period fields begin here and back arguments 42 to 59.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerTotalPeriod1 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerUnderLimitPeriod1 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerPeriod1 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerTotalPeriod2 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerUnderLimitPeriod2 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerPeriod2 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerTotalPeriod3 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerUnderLimitPeriod3 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerPeriod3 As System.Decimal = New Decimal
        ''' <summary>
        ''' Dinner period 4 fields back arguments 51 to 53.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerTotalPeriod4 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerUnderLimitPeriod4 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerPeriod4 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerTotalPeriod5 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerUnderLimitPeriod5 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerPeriod5 As System.Decimal = New Decimal
        ''' <summary>
        ''' Dinner period 6 fields back arguments 57 to 59.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerTotalPeriod6 As System.Decimal = New Decimal
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerUnderLimitPeriod6 As System.Decimal = New Decimal
        ''' <summary>
        ''' _sOSDinnerPeriod6 is the last backing field for a figure. Only _items remains after it,
        ''' declared at the end of the class.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _sOSDinnerPeriod6 As System.Decimal = New Decimal


        ''' <summary>
        ''' The day's lunch under-limit count. The class does not check it against SOSLunchTotal, so
        ''' a value above the total, or a negative one, is stored as given.
        ''' </summary>
        Public Overridable Property SOSLunchUnderLimit() As System.Decimal
            Get
                ' The value is returned as stored, even if it exceeds SOSLunchTotal.
                Return Me._sOSLunchUnderLimit
            End Get
            Set(ByVal value As System.Decimal)
                ' Decimal.Equals compares numeric value, not scale. With old 5.0 and new 5, Equals
                ' returns True, so nothing is raised and the field keeps 5.0 with its one decimal
                ' place.
                If CObj(Me._sOSLunchUnderLimit) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchUnderLimit.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchUnderLimit) IsNot Nothing Then

                    ' The field is reached only on a value change, so assigning 30 twice writes it
                    ' once.
                    Me._sOSLunchUnderLimit = value
                    Me._items = Nothing
                    ' Changing the count does not notify for SOSLunch. The percentage is a
                    ' separate property and raises only when it is itself assigned.
                    Me.OnPropertyChanged("SOSLunchUnderLimit")
                End If
            End Set
        End Property


        ''' <summary>
        ''' The day's lunch percentage. It is not derived from SOSLunchTotal and SOSLunchUnderLimit
        ''' here, so changing those two leaves this value as it was. The class also does not fix its
        ''' scale, whether 0 to 1 or 0 to 100.
        ''' </summary>
        Public Overridable Property SOSLunch() As System.Decimal
            Get
                ' The value is returned exactly as stored, on whatever scale the source used.
                Return Me._sOSLunch
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 85 and new 0.85 the numbers differ, so the change is raised. The setter
                ' does not treat them as one percentage on two scales.
                If CObj(Me._sOSLunch) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunch.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunch) IsNot Nothing Then

                    ' The new percentage replaces the old one as given, with no rounding or range
                    ' check.
                    Me._sOSLunch = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunch")
                End If
            End Set
        End Property


        ''' <summary>
        ''' The day's dinner total. It is held apart from the lunch figures, and no combined day
        ''' total is kept in this class.
        ''' </summary>
        Public Overridable Property SOSDinnerTotal() As System.Decimal
            Get
                ' The getter returns the dinner figure only; no lunch figure is added in.
                Return Me._sOSDinnerTotal
            End Get
            Set(ByVal value As System.Decimal)
                ' Negative numbers pass the test like any other value. With old 0 and new -3 the
                ' values differ, so -3 is stored and announced.
                If CObj(Me._sOSDinnerTotal) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerTotal.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerTotal) IsNot Nothing Then

                    ' The dinner total does not change the dinner under-limit count or percentage.
                    Me._sOSDinnerTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerTotal")
                End If
            End Set
        End Property


        ''' <summary>
        ''' The day's dinner under-limit count. It is not checked against SOSDinnerTotal.
        ''' </summary>
        Public Overridable Property SOSDinnerUnderLimit() As System.Decimal
            Get
                ' The value is returned as stored, with no comparison against SOSDinnerTotal.
                Return Me._sOSDinnerUnderLimit
            End Get
            Set(ByVal value As System.Decimal)
                ' Only a change in value triggers the block. Setting the same number twice in a
                ' row raises on the first assignment only.
                If CObj(Me._sOSDinnerUnderLimit) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerUnderLimit.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerUnderLimit) IsNot Nothing Then

                    ' The count is written even when it is larger than the current dinner total.
                    Me._sOSDinnerUnderLimit = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerUnderLimit")
                End If
            End Set
        End Property


        ''' <summary>
        ''' The day's dinner percentage. It is stored as given and not recomputed from the dinner
        ''' total or under-limit count.
        ''' </summary>
        Public Overridable Property SOSDinner() As System.Decimal
            Get
                ' The value is returned as stored, on the caller's own scale.
                Return Me._sOSDinner
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 0.90 and new 0.9, Equals returns True, so the stored 0.90 keeps its two
                ' decimal places and no change is raised.
                If CObj(Me._sOSDinner) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinner.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinner) IsNot Nothing Then

                    ' The stored percentage is not compared with, or derived from, the day's
                    ' dinner counts.
                    Me._sOSDinner = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinner")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Month-to-date lunch total. No rule links it to the day's figures; a month-to-date value
        ''' below the day's value is stored without complaint.
        ''' </summary>
        Public Overridable Property SOSLunchTotalMonthToDate() As System.Decimal
            Get
                ' The month-to-date lunch total is returned as stored, independent of the day's
                ' SOSLunchTotal.
                Return Me._sOSLunchTotalMonthToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 400 and new 400.00 the values are equal, so nothing fires and the field
                ' keeps 400.
                If CObj(Me._sOSLunchTotalMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchTotalMonthToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchTotalMonthToDate) IsNot Nothing Then

                    ' Month-to-date values are written only through this setter or the
                    ' constructors. Nothing in the class adds day values into them.
                    Me._sOSLunchTotalMonthToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchTotalMonthToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Month-to-date lunch under-limit count. It is stored as given.
        ''' </summary>
        Public Overridable Property SOSLunchUnderLimitMonthToDate() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSLunchUnderLimitMonthToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' The change test is identical to the day figures'; only the field and the
                ' notification name differ.
                If CObj(Me._sOSLunchUnderLimitMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchUnderLimitMonthToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchUnderLimitMonthToDate) IsNot Nothing Then

                    Me._sOSLunchUnderLimitMonthToDate = value
                    Me._items = Nothing
                    ' A listener watching month-to-date figures has to match the full name, suffix
                    ' included, as "SOSLunchUnderLimitMonthToDate".
                    Me.OnPropertyChanged("SOSLunchUnderLimitMonthToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Month-to-date lunch percentage. It is independent of the two month-to-date counts above.
        ''' </summary>
        Public Overridable Property SOSLunchMonthToDate() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSLunchMonthToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 0 and new 12.5 the values differ, so the field takes 12.5 and the cache
                ' is dropped.
                If CObj(Me._sOSLunchMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchMonthToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchMonthToDate) IsNot Nothing Then

                    Me._sOSLunchMonthToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchMonthToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Month-to-date dinner total. It follows the same change test as every figure.
        ''' </summary>
        Public Overridable Property SOSDinnerTotalMonthToDate() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSDinnerTotalMonthToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' The month-to-date dinner total is held apart from the day's dinner total, and
                ' this test compares it only with its own field.
                If CObj(Me._sOSDinnerTotalMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerTotalMonthToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerTotalMonthToDate) IsNot Nothing Then

                    Me._sOSDinnerTotalMonthToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerTotalMonthToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Month-to-date dinner under-limit count. It is stored as given.
        ''' </summary>
        Public Overridable Property SOSDinnerUnderLimitMonthToDate() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSDinnerUnderLimitMonthToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' A month-to-date under-limit count greater than the month-to-date dinner total
                ' passes this test like any other new value.
                If CObj(Me._sOSDinnerUnderLimitMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerUnderLimitMonthToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerUnderLimitMonthToDate) IsNot Nothing Then

                    Me._sOSDinnerUnderLimitMonthToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerUnderLimitMonthToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Month-to-date dinner percentage. It is not recomputed from the month-to-date dinner
        ''' counts.
        ''' </summary>
        Public Overridable Property SOSDinnerMonthToDate() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSDinnerMonthToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' Comparing 0 with 0 yields Equals True, so re-assigning zero never raises.
                If CObj(Me._sOSDinnerMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerMonthToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerMonthToDate) IsNot Nothing Then

                    Me._sOSDinnerMonthToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerMonthToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Year-to-date lunch total. Like the month-to-date values, it is not checked against any
        ''' shorter span.
        ''' </summary>
        Public Overridable Property SOSLunchTotalYearToDate() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSLunchTotalYearToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' The year-to-date lunch total is compared only with its own previous value, never
                ' with the month-to-date total.
                If CObj(Me._sOSLunchTotalYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchTotalYearToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchTotalYearToDate) IsNot Nothing Then

                    Me._sOSLunchTotalYearToDate = value
                    Me._items = Nothing
                    ' "SOSLunchTotalYearToDate" ends in YearToDate, matching its Items key and
                    ' column name.
                    Me.OnPropertyChanged("SOSLunchTotalYearToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Year-to-date lunch under-limit count: argument 19 in the positional constructor and the
        ''' 19th property listed by PropertyInformation. It is not checked against
        ''' SOSLunchTotalYearToDate.
        ''' </summary>
        Public Overridable Property SOSLunchUnderLimitYearToDate() As System.Decimal
            Get
                Return Me._sOSLunchUnderLimitYearToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 310 and new 310.0 the values are equal, so no event is raised and 310
                ' stays stored without a decimal place.
                If CObj(Me._sOSLunchUnderLimitYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchUnderLimitYearToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchUnderLimitYearToDate) IsNot Nothing Then

                    Me._sOSLunchUnderLimitYearToDate = value
                    ' Every setter drops the whole cache. A loop that sets all 54 figures and
                    ' reads Items after each assignment rebuilds the 59-entry dictionary 54 times,
                    ' while reading Items once at the end builds it once.
                    Me._items = Nothing
                    ' The name passed is the property name, not the field name:
                    ' SOSLunchUnderLimitYearToDate, without the leading underscore and lower-case
                    ' s.
                    Me.OnPropertyChanged("SOSLunchUnderLimitYearToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Year-to-date lunch percentage. It is stored as given, not derived from the year-to-date
        ''' lunch counts.
        ''' </summary>
        Public Overridable Property SOSLunchYearToDate() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSLunchYearToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 72 and new 72.5 the values differ, so the year-to-date lunch percentage
                ' is replaced and announced.
                If CObj(Me._sOSLunchYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchYearToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchYearToDate) IsNot Nothing Then

                    Me._sOSLunchYearToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchYearToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Year-to-date dinner total. It is held apart from the year-to-date lunch figures.
        ''' </summary>
        Public Overridable Property SOSDinnerTotalYearToDate() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSDinnerTotalYearToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' The year-to-date dinner total is compared only with its own field; lunch figures
                ' play no part in this test.
                If CObj(Me._sOSDinnerTotalYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerTotalYearToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerTotalYearToDate) IsNot Nothing Then

                    Me._sOSDinnerTotalYearToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerTotalYearToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Year-to-date dinner under-limit count: argument 22 and the 22nd property listed by
        ''' PropertyInformation. It is stored as given and not checked against
        ''' SOSDinnerTotalYearToDate.
        ''' </summary>
        Public Overridable Property SOSDinnerUnderLimitYearToDate() As System.Decimal
            Get
                Return Me._sOSDinnerUnderLimitYearToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' The test is the same Decimal value comparison used by every figure, so 15 over
                ' 15.00 raises nothing.
                If CObj(Me._sOSDinnerUnderLimitYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerUnderLimitYearToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerUnderLimitYearToDate) IsNot Nothing Then

                    Me._sOSDinnerUnderLimitYearToDate = value
                    Me._items = Nothing
                    ' This is the only notification this setter can raise; related year-to-date
                    ' figures stay silent.
                    Me.OnPropertyChanged("SOSDinnerUnderLimitYearToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Year-to-date dinner percentage. It is stored as given.
        ''' </summary>
        Public Overridable Property SOSDinnerYearToDate() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSDinnerYearToDate
            End Get
            Set(ByVal value As System.Decimal)
                ' Equal values short-circuit here, leaving the cache and any held Items reference
                ' in place.
                If CObj(Me._sOSDinnerYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerYearToDate.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerYearToDate) IsNot Nothing Then

                    Me._sOSDinnerYearToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerYearToDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' The class holds no date or period boundary, so what periods 1 to 6 cover rests with
        ''' whoever fills them. The numbering here only keeps the six apart.
        ''' </summary>
        Public Overridable Property SOSLunchTotalPeriod1() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSLunchTotalPeriod1
            End Get
            Set(ByVal value As System.Decimal)
                ' Period figures use the same test as the span figures; the period number plays no
                ' part in it.
                If CObj(Me._sOSLunchTotalPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchTotalPeriod1.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchTotalPeriod1) IsNot Nothing Then

                    Me._sOSLunchTotalPeriod1 = value
                    Me._items = Nothing
                    ' Each period has its own notification name, so a listener can tell
                    ' "SOSLunchTotalPeriod1" from "SOSLunchTotalPeriod2".
                    Me.OnPropertyChanged("SOSLunchTotalPeriod1")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 1 under-limit count: argument 25 and the 25th PropertyInformation entry. It
        ''' is not checked against SOSLunchTotalPeriod1.
        ''' </summary>
        Public Overridable Property SOSLunchUnderLimitPeriod1() As System.Decimal
            Get
                Return Me._sOSLunchUnderLimitPeriod1
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 8 and new 9 the values differ, so the count is replaced and the cache
                ' is dropped.
                If CObj(Me._sOSLunchUnderLimitPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchUnderLimitPeriod1.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchUnderLimitPeriod1) IsNot Nothing Then

                    Me._sOSLunchUnderLimitPeriod1 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchUnderLimitPeriod1")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch percentage for period 1. It is not derived from the period 1 lunch total or
        ''' under-limit count.
        ''' </summary>
        Public Overridable Property SOSLunchPeriod1() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSLunchPeriod1
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 60 and new 60.00 nothing changes, so the stored value keeps its
                ' original scale.
                If CObj(Me._sOSLunchPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchPeriod1.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchPeriod1) IsNot Nothing Then

                    Me._sOSLunchPeriod1 = value
                    ' When the test fails, _items is left alone. An Items reference held by a
                    ' caller then stays the live cache, and the next Items read returns that same
                    ' instance.
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchPeriod1")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 2. Periods 2 to 6 repeat the period 1 pattern of total, under-limit count
        ''' and percentage.
        ''' </summary>
        Public Overridable Property SOSLunchTotalPeriod2() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSLunchTotalPeriod2
            End Get
            Set(ByVal value As System.Decimal)
                ' Period 2 is compared independently of period 1; equal values across periods do
                ' not matter here.
                If CObj(Me._sOSLunchTotalPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchTotalPeriod2.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchTotalPeriod2) IsNot Nothing Then

                    Me._sOSLunchTotalPeriod2 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchTotalPeriod2")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 2 under-limit count: argument 28 and the 28th PropertyInformation entry.
        ''' </summary>
        Public Overridable Property SOSLunchUnderLimitPeriod2() As System.Decimal
            Get
                Return Me._sOSLunchUnderLimitPeriod2
            End Get
            Set(ByVal value As System.Decimal)
                ' This is the same value test; 0 over 0 raises nothing.
                If CObj(Me._sOSLunchUnderLimitPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchUnderLimitPeriod2.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchUnderLimitPeriod2) IsNot Nothing Then

                    Me._sOSLunchUnderLimitPeriod2 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchUnderLimitPeriod2")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 2 percentage: argument 29. It is stored as given, not derived from the
        ''' period 2 counts.
        ''' </summary>
        Public Overridable Property SOSLunchPeriod2() As System.Decimal
            Get
                Return Me._sOSLunchPeriod2
            End Get
            Set(ByVal value As System.Decimal)
                ' A change from 0.5 to 50 is raised as a real change, since the numbers differ.
                If CObj(Me._sOSLunchPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchPeriod2.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchPeriod2) IsNot Nothing Then

                    Me._sOSLunchPeriod2 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchPeriod2")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 3 total: argument 30, the 30th PropertyInformation entry, and the Items key
        ''' SOSLunchTotalPeriod3.
        ''' </summary>
        Public Overridable Property SOSLunchTotalPeriod3() As System.Decimal
            Get
                Return Me._sOSLunchTotalPeriod3
            End Get
            Set(ByVal value As System.Decimal)
                ' The test reaches Equals only through the middle case, since a boxed Decimal is
                ' never Nothing.
                If CObj(Me._sOSLunchTotalPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchTotalPeriod3.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchTotalPeriod3) IsNot Nothing Then

                    Me._sOSLunchTotalPeriod3 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchTotalPeriod3")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 3 under-limit count: argument 31.
        ''' </summary>
        Public Overridable Property SOSLunchUnderLimitPeriod3() As System.Decimal
            Get
                Return Me._sOSLunchUnderLimitPeriod3
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 12 and new 12.0 the values are equal, so nothing is raised.
                If CObj(Me._sOSLunchUnderLimitPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchUnderLimitPeriod3.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchUnderLimitPeriod3) IsNot Nothing Then

                    Me._sOSLunchUnderLimitPeriod3 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchUnderLimitPeriod3")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 3 percentage: argument 32, the last value of lunch period 3.
        ''' </summary>
        Public Overridable Property SOSLunchPeriod3() As System.Decimal
            Get
                Return Me._sOSLunchPeriod3
            End Get
            Set(ByVal value As System.Decimal)
                ' The period 3 percentage is compared only with itself; changing the period 3
                ' counts does not reach this test.
                If CObj(Me._sOSLunchPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchPeriod3.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchPeriod3) IsNot Nothing Then

                    Me._sOSLunchPeriod3 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchPeriod3")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 4 total: argument 33, which is 24 + 3 × 3.
        ''' </summary>
        Public Overridable Property SOSLunchTotalPeriod4() As System.Decimal
            Get
                Return Me._sOSLunchTotalPeriod4
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 0 and new 210 the values differ, so the value is stored and announced.
                If CObj(Me._sOSLunchTotalPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchTotalPeriod4.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchTotalPeriod4) IsNot Nothing Then

                    Me._sOSLunchTotalPeriod4 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchTotalPeriod4")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 4 under-limit count: argument 34.
        ''' </summary>
        Public Overridable Property SOSLunchUnderLimitPeriod4() As System.Decimal
            Get
                Return Me._sOSLunchUnderLimitPeriod4
            End Get
            Set(ByVal value As System.Decimal)
                ' A count above the period 4 total is still accepted when it differs from the
                ' stored value.
                If CObj(Me._sOSLunchUnderLimitPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchUnderLimitPeriod4.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchUnderLimitPeriod4) IsNot Nothing Then

                    Me._sOSLunchUnderLimitPeriod4 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchUnderLimitPeriod4")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 4 percentage: argument 35.
        ''' </summary>
        Public Overridable Property SOSLunchPeriod4() As System.Decimal
            Get
                Return Me._sOSLunchPeriod4
            End Get
            Set(ByVal value As System.Decimal)
                ' Equal values stop here with no side effect.
                If CObj(Me._sOSLunchPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchPeriod4.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchPeriod4) IsNot Nothing Then

                    Me._sOSLunchPeriod4 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchPeriod4")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 5 total: argument 36, which is 24 + 3 × 4.
        ''' </summary>
        Public Overridable Property SOSLunchTotalPeriod5() As System.Decimal
            Get
                Return Me._sOSLunchTotalPeriod5
            End Get
            Set(ByVal value As System.Decimal)
                ' The test is the same as for every figure; only the field name marks this as
                ' period 5.
                If CObj(Me._sOSLunchTotalPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchTotalPeriod5.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchTotalPeriod5) IsNot Nothing Then

                    Me._sOSLunchTotalPeriod5 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchTotalPeriod5")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 5 under-limit count: argument 37.
        ''' </summary>
        Public Overridable Property SOSLunchUnderLimitPeriod5() As System.Decimal
            Get
                Return Me._sOSLunchUnderLimitPeriod5
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 20 and new 19 the values differ, so the count is lowered and announced.
                If CObj(Me._sOSLunchUnderLimitPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchUnderLimitPeriod5.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchUnderLimitPeriod5) IsNot Nothing Then

                    Me._sOSLunchUnderLimitPeriod5 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchUnderLimitPeriod5")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 5 percentage: argument 38.
        ''' </summary>
        Public Overridable Property SOSLunchPeriod5() As System.Decimal
            Get
                Return Me._sOSLunchPeriod5
            End Get
            Set(ByVal value As System.Decimal)
                ' Replacing 0 with 0.00 is no change by value, so nothing fires.
                If CObj(Me._sOSLunchPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchPeriod5.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchPeriod5) IsNot Nothing Then

                    Me._sOSLunchPeriod5 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchPeriod5")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 6 is the last lunch group. In the positional constructor it is followed
        ''' directly by dinner period 1, not by a seventh lunch period.
        ''' </summary>
        Public Overridable Property SOSLunchTotalPeriod6() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSLunchTotalPeriod6
            End Get
            Set(ByVal value As System.Decimal)
                ' Lunch period 6 uses the same value test as periods 1 to 5.
                If CObj(Me._sOSLunchTotalPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchTotalPeriod6.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchTotalPeriod6) IsNot Nothing Then

                    Me._sOSLunchTotalPeriod6 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchTotalPeriod6")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 6 under-limit count: argument 40 and the 40th PropertyInformation entry.
        ''' </summary>
        Public Overridable Property SOSLunchUnderLimitPeriod6() As System.Decimal
            Get
                Return Me._sOSLunchUnderLimitPeriod6
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 5 and new -5 the values differ, so the negative value is stored.
                If CObj(Me._sOSLunchUnderLimitPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchUnderLimitPeriod6.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchUnderLimitPeriod6) IsNot Nothing Then

                    Me._sOSLunchUnderLimitPeriod6 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchUnderLimitPeriod6")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Lunch period 6 percentage: argument 41, the last lunch figure in every ordered list in
        ''' this class.
        ''' </summary>
        Public Overridable Property SOSLunchPeriod6() As System.Decimal
            Get
                Return Me._sOSLunchPeriod6
            End Get
            Set(ByVal value As System.Decimal)
                ' Equal values leave the cache intact, as in every setter.
                If CObj(Me._sOSLunchPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSLunchPeriod6.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSLunchPeriod6) IsNot Nothing Then

                    Me._sOSLunchPeriod6 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSLunchPeriod6")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 1. In the positional constructor it is argument 42, after all six lunch
        ''' periods.
        ''' </summary>
        Public Overridable Property SOSDinnerTotalPeriod1() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSDinnerTotalPeriod1
            End Get
            Set(ByVal value As System.Decimal)
                ' Dinner periods are compared only with their own fields; the lunch period of the
                ' same number plays no part.
                If CObj(Me._sOSDinnerTotalPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerTotalPeriod1.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerTotalPeriod1) IsNot Nothing Then

                    Me._sOSDinnerTotalPeriod1 = value
                    Me._items = Nothing
                    ' "SOSDinnerTotalPeriod1" differs from the lunch name only by Dinner, so a
                    ' listener matching on "Period1" alone would catch both.
                    Me.OnPropertyChanged("SOSDinnerTotalPeriod1")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 1 under-limit count: argument 43 and the 43rd PropertyInformation entry.
        ''' </summary>
        Public Overridable Property SOSDinnerUnderLimitPeriod1() As System.Decimal
            Get
                Return Me._sOSDinnerUnderLimitPeriod1
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 14 and new 14.000 the values are equal, so nothing is raised.
                If CObj(Me._sOSDinnerUnderLimitPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerUnderLimitPeriod1.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerUnderLimitPeriod1) IsNot Nothing Then

                    Me._sOSDinnerUnderLimitPeriod1 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerUnderLimitPeriod1")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner percentage for period 1. It is stored as given and not derived from the period 1
        ''' dinner counts.
        ''' </summary>
        Public Overridable Property SOSDinnerPeriod1() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSDinnerPeriod1
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 0.8 and new 80 the values differ, so the percentage changes even though
                ' the scale may be the only difference.
                If CObj(Me._sOSDinnerPeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerPeriod1.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerPeriod1) IsNot Nothing Then

                    Me._sOSDinnerPeriod1 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerPeriod1")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 2 total: argument 45, which is 42 + 3 × 1.
        ''' </summary>
        Public Overridable Property SOSDinnerTotalPeriod2() As System.Decimal
            Get
                Return Me._sOSDinnerTotalPeriod2
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 0 and new 95 the values differ, so the change is stored and raised.
                If CObj(Me._sOSDinnerTotalPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerTotalPeriod2.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerTotalPeriod2) IsNot Nothing Then

                    Me._sOSDinnerTotalPeriod2 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerTotalPeriod2")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 2 under-limit count: argument 46.
        ''' </summary>
        Public Overridable Property SOSDinnerUnderLimitPeriod2() As System.Decimal
            Get
                Return Me._sOSDinnerUnderLimitPeriod2
            End Get
            Set(ByVal value As System.Decimal)
                ' Equal values leave the field, the cache and the listeners untouched.
                If CObj(Me._sOSDinnerUnderLimitPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerUnderLimitPeriod2.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerUnderLimitPeriod2) IsNot Nothing Then

                    Me._sOSDinnerUnderLimitPeriod2 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerUnderLimitPeriod2")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 2 percentage: argument 47, stored as given.
        ''' </summary>
        Public Overridable Property SOSDinnerPeriod2() As System.Decimal
            Get
                Return Me._sOSDinnerPeriod2
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 66.6 and new 66.60 the values are equal, so the stored 66.6 keeps its
                ' scale.
                If CObj(Me._sOSDinnerPeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerPeriod2.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerPeriod2) IsNot Nothing Then

                    Me._sOSDinnerPeriod2 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerPeriod2")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 3 total: argument 48, which is 42 + 3 × 2.
        ''' </summary>
        Public Overridable Property SOSDinnerTotalPeriod3() As System.Decimal
            Get
                Return Me._sOSDinnerTotalPeriod3
            End Get
            Set(ByVal value As System.Decimal)
                ' The period 3 dinner total is compared only with its own previous value.
                If CObj(Me._sOSDinnerTotalPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerTotalPeriod3.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerTotalPeriod3) IsNot Nothing Then

                    Me._sOSDinnerTotalPeriod3 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerTotalPeriod3")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 3 under-limit count: argument 49.
        ''' </summary>
        Public Overridable Property SOSDinnerUnderLimitPeriod3() As System.Decimal
            Get
                Return Me._sOSDinnerUnderLimitPeriod3
            End Get
            Set(ByVal value As System.Decimal)
                ' A count that exceeds the period 3 total passes when it differs from the stored
                ' one.
                If CObj(Me._sOSDinnerUnderLimitPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerUnderLimitPeriod3.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerUnderLimitPeriod3) IsNot Nothing Then

                    Me._sOSDinnerUnderLimitPeriod3 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerUnderLimitPeriod3")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 3 percentage: argument 50.
        ''' </summary>
        Public Overridable Property SOSDinnerPeriod3() As System.Decimal
            Get
                Return Me._sOSDinnerPeriod3
            End Get
            Set(ByVal value As System.Decimal)
                ' Zero over zero raises nothing.
                If CObj(Me._sOSDinnerPeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerPeriod3.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerPeriod3) IsNot Nothing Then

                    Me._sOSDinnerPeriod3 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerPeriod3")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 4 total: argument 51, which is 42 + 3 × 3.
        ''' </summary>
        Public Overridable Property SOSDinnerTotalPeriod4() As System.Decimal
            Get
                Return Me._sOSDinnerTotalPeriod4
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 120 and new 121 the values differ, so the value is stored and
                ' announced.
                If CObj(Me._sOSDinnerTotalPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerTotalPeriod4.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerTotalPeriod4) IsNot Nothing Then

                    Me._sOSDinnerTotalPeriod4 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerTotalPeriod4")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 4 under-limit count: argument 52.
        ''' </summary>
        Public Overridable Property SOSDinnerUnderLimitPeriod4() As System.Decimal
            Get
                Return Me._sOSDinnerUnderLimitPeriod4
            End Get
            Set(ByVal value As System.Decimal)
                ' The same value test applies here; numeric equality alone decides.
                If CObj(Me._sOSDinnerUnderLimitPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerUnderLimitPeriod4.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerUnderLimitPeriod4) IsNot Nothing Then

                    Me._sOSDinnerUnderLimitPeriod4 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerUnderLimitPeriod4")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 4 percentage: argument 53.
        ''' </summary>
        Public Overridable Property SOSDinnerPeriod4() As System.Decimal
            Get
                Return Me._sOSDinnerPeriod4
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 1 and new 1.0 nothing changes, and the field keeps 1.
                If CObj(Me._sOSDinnerPeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerPeriod4.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerPeriod4) IsNot Nothing Then

                    Me._sOSDinnerPeriod4 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerPeriod4")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 5 total: argument 54, which is 42 + 3 × 4.
        ''' </summary>
        Public Overridable Property SOSDinnerTotalPeriod5() As System.Decimal
            Get
                Return Me._sOSDinnerTotalPeriod5
            End Get
            Set(ByVal value As System.Decimal)
                ' The period 5 dinner total is compared only with its own field.
                If CObj(Me._sOSDinnerTotalPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerTotalPeriod5.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerTotalPeriod5) IsNot Nothing Then

                    Me._sOSDinnerTotalPeriod5 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerTotalPeriod5")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 5 under-limit count: argument 55.
        ''' </summary>
        Public Overridable Property SOSDinnerUnderLimitPeriod5() As System.Decimal
            Get
                Return Me._sOSDinnerUnderLimitPeriod5
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 3 and new 4 the count changes and the cache is dropped.
                If CObj(Me._sOSDinnerUnderLimitPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerUnderLimitPeriod5.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerUnderLimitPeriod5) IsNot Nothing Then

                    Me._sOSDinnerUnderLimitPeriod5 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerUnderLimitPeriod5")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 5 percentage: argument 56.
        ''' </summary>
        Public Overridable Property SOSDinnerPeriod5() As System.Decimal
            Get
                Return Me._sOSDinnerPeriod5
            End Get
            Set(ByVal value As System.Decimal)
                ' Equal values stop here; unequal ones, such as 0.75 over 0.7, go through.
                If CObj(Me._sOSDinnerPeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerPeriod5.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerPeriod5) IsNot Nothing Then

                    Me._sOSDinnerPeriod5 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerPeriod5")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 6 total: argument 57, which is 42 + 3 × 5.
        ''' </summary>
        Public Overridable Property SOSDinnerTotalPeriod6() As System.Decimal
            Get
                Return Me._sOSDinnerTotalPeriod6
            End Get
            Set(ByVal value As System.Decimal)
                ' Dinner period 6 uses the same test as every other figure.
                If CObj(Me._sOSDinnerTotalPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerTotalPeriod6.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerTotalPeriod6) IsNot Nothing Then

                    Me._sOSDinnerTotalPeriod6 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerTotalPeriod6")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner period 6 under-limit count: argument 58, the second-to-last entry in every
        ''' ordered list here.
        ''' </summary>
        Public Overridable Property SOSDinnerUnderLimitPeriod6() As System.Decimal
            Get
                Return Me._sOSDinnerUnderLimitPeriod6
            End Get
            Set(ByVal value As System.Decimal)
                ' With old 0 and new 11 the values differ, so the count is stored and raised.
                If CObj(Me._sOSDinnerUnderLimitPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerUnderLimitPeriod6.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerUnderLimitPeriod6) IsNot Nothing Then

                    Me._sOSDinnerUnderLimitPeriod6 = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SOSDinnerUnderLimitPeriod6")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Dinner percentage for period 6. This is the last figure, argument 59 in the positional
        ''' constructor.
        ''' </summary>
        Public Overridable Property SOSDinnerPeriod6() As System.Decimal
            Get
                ' The value is returned as stored.
                Return Me._sOSDinnerPeriod6
            End Get
            Set(ByVal value As System.Decimal)
                ' As with every figure, 0 over 0 or 2.5 over 2.50 raises nothing.
                If CObj(Me._sOSDinnerPeriod6) Is Nothing AndAlso CObj(value) IsNot Nothing _
                    OrElse CObj(value) IsNot Nothing AndAlso Not Me._sOSDinnerPeriod6.Equals(value) _
                    OrElse CObj(value) Is Nothing AndAlso CObj(Me._sOSDinnerPeriod6) IsNot Nothing Then

                    Me._sOSDinnerPeriod6 = value
                    Me._items = Nothing
                    ' This is the last notification name in the class, matching the last Items key
                    ' and the last PropertyInformation entry.
                    Me.OnPropertyChanged("SOSDinnerPeriod6")
                End If
            End Set
        End Property

#End Region


#Region " Shared "

        ''' <summary>
        ''' Lists the public properties in the same order as the positional constructor and Items.
        ''' Type.GetProperty returns Nothing for a name it cannot find, so a misspelled or renamed
        ''' property puts Nothing into the list instead of failing here.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            ' A new collection is built on each call, so a caller can change the returned list
            ' without affecting later calls.
            Dim list As New PropertyInfoCollection

            ' Lookups run against this class, not the runtime type of any instance, so properties
            ' declared only in a derived class are never listed.
            With GetType(SpeedOfServicePercReportLine)
                ' GetProperty(String) matches public members by exact, case-sensitive name, so
                ' "country" would add Nothing. It throws AmbiguousMatchException if two properties
                ' share the name, for example an overload of Country that takes a parameter.
                list.Add(.GetProperty("Country"))
                ' The returned PropertyInfo belongs to this class. Because the properties are
                ' Overridable, invoking its getter on a derived instance runs the derived
                ' override.
                list.Add(.GetProperty("State"))
                list.Add(.GetProperty("Area"))
                list.Add(.GetProperty("Entity"))
                ' Entries 1 to 5 are the strings, in the same order as the first five constructor
                ' arguments.
                list.Add(.GetProperty("ReportLevel"))
                ' Entry 6 is the first figure. Entry n corresponds to constructor argument n
                ' throughout, so this is the place to check an argument's meaning by position.
                list.Add(.GetProperty("SOSLunchTotal"))
                list.Add(.GetProperty("SOSLunchUnderLimit"))
                list.Add(.GetProperty("SOSLunch"))
                list.Add(.GetProperty("SOSDinnerTotal"))
                list.Add(.GetProperty("SOSDinnerUnderLimit"))
                list.Add(.GetProperty("SOSDinner"))
                ' Entries 12 to 17 cover month-to-date.
                list.Add(.GetProperty("SOSLunchTotalMonthToDate"))
                list.Add(.GetProperty("SOSLunchUnderLimitMonthToDate"))
                list.Add(.GetProperty("SOSLunchMonthToDate"))
                list.Add(.GetProperty("SOSDinnerTotalMonthToDate"))
                list.Add(.GetProperty("SOSDinnerUnderLimitMonthToDate"))
                list.Add(.GetProperty("SOSDinnerMonthToDate"))
                ' Entries 18 to 23 cover year-to-date.
                list.Add(.GetProperty("SOSLunchTotalYearToDate"))
                list.Add(.GetProperty("SOSLunchUnderLimitYearToDate"))
                list.Add(.GetProperty("SOSLunchYearToDate"))
                list.Add(.GetProperty("SOSDinnerTotalYearToDate"))
                list.Add(.GetProperty("SOSDinnerUnderLimitYearToDate"))
                list.Add(.GetProperty("SOSDinnerYearToDate"))
                ' Entries 24 to 41 hold the lunch periods, three entries per period.
                list.Add(.GetProperty("SOSLunchTotalPeriod1"))
                list.Add(.GetProperty("SOSLunchUnderLimitPeriod1"))
                list.Add(.GetProperty("SOSLunchPeriod1"))
                list.Add(.GetProperty("SOSLunchTotalPeriod2"))
                list.Add(.GetProperty("SOSLunchUnderLimitPeriod2"))
                list.Add(.GetProperty("SOSLunchPeriod2"))
                list.Add(.GetProperty("SOSLunchTotalPeriod3"))
                list.Add(.GetProperty("SOSLunchUnderLimitPeriod3"))
                list.Add(.GetProperty("SOSLunchPeriod3"))
                list.Add(.GetProperty("SOSLunchTotalPeriod4"))
                list.Add(.GetProperty("SOSLunchUnderLimitPeriod4"))
                list.Add(.GetProperty("SOSLunchPeriod4"))
                list.Add(.GetProperty("SOSLunchTotalPeriod5"))
                list.Add(.GetProperty("SOSLunchUnderLimitPeriod5"))
                list.Add(.GetProperty("SOSLunchPeriod5"))
                list.Add(.GetProperty("SOSLunchTotalPeriod6"))
                list.Add(.GetProperty("SOSLunchUnderLimitPeriod6"))
                list.Add(.GetProperty("SOSLunchPeriod6"))
                ' Entry 42 starts the dinner periods, three entries per period up to entry 59.
                list.Add(.GetProperty("SOSDinnerTotalPeriod1"))
                list.Add(.GetProperty("SOSDinnerUnderLimitPeriod1"))
                list.Add(.GetProperty("SOSDinnerPeriod1"))
                list.Add(.GetProperty("SOSDinnerTotalPeriod2"))
                list.Add(.GetProperty("SOSDinnerUnderLimitPeriod2"))
                list.Add(.GetProperty("SOSDinnerPeriod2"))
                list.Add(.GetProperty("SOSDinnerTotalPeriod3"))
                list.Add(.GetProperty("SOSDinnerUnderLimitPeriod3"))
                list.Add(.GetProperty("SOSDinnerPeriod3"))
                list.Add(.GetProperty("SOSDinnerTotalPeriod4"))
                list.Add(.GetProperty("SOSDinnerUnderLimitPeriod4"))
                list.Add(.GetProperty("SOSDinnerPeriod4"))
                list.Add(.GetProperty("SOSDinnerTotalPeriod5"))
                list.Add(.GetProperty("SOSDinnerUnderLimitPeriod5"))
                list.Add(.GetProperty("SOSDinnerPeriod5"))
                list.Add(.GetProperty("SOSDinnerTotalPeriod6"))
                list.Add(.GetProperty("SOSDinnerUnderLimitPeriod6"))
                ' Entry 59 is the last. Items, though public, is never added, so the list holds
                ' only the data properties.
                list.Add(.GetProperty("SOSDinnerPeriod6"))
            End With

            ' Each call repeats the 59 lookups. A caller that needs the list often can keep the
            ' returned instance, because later calls build their own.
            Return list

        End Function

        ''' <summary>
        ''' Returns the same list as PropertyInformation, as a new instance on each call. The reader
        ''' path and the general path therefore share one property set and one order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            ' Any change to the property list has to be made in PropertyInformation, which also
            ' covers this function.
            Return PropertyInformation()

        End Function

#End Region

        ''' <summary>
        ''' Shared backing for Empty. It is Nothing until the first read and then holds one instance
        ''' for the whole application domain.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private Shared _empty As SpeedOfServicePercReportLine

        ''' <summary>
        ''' Returns one shared record with blank text and zero figures. After the first read every
        ''' call gets the same object, and its setters are public, so a change made through any
        ''' caller is seen by all of them.
        ''' </summary>
        Public Shared ReadOnly Property [Empty]() As SpeedOfServicePercReportLine
            Get
                ' The record is built only on the first read, and later reads skip this block.
                If _empty Is Nothing Then
                    ' It is built through the parameterless constructor and then the setters, so
                    ' each assignment below goes through the change test.
                    Dim emptyInstance As New SpeedOfServicePercReportLine()
                    ' Setting values through the properties, rather than the fields, makes this
                    ' instance pass the same change tests as any record edited after construction.
                    With emptyInstance
                        ' Moving the strings from Nothing to String.Empty counts as a change, so
                        ' each of these five assignments calls OnPropertyChanged and drops the
                        ' still-unbuilt cache.
                        .Country = String.Empty
                        ' After this State is "", while a record built from a DataRow may hold
                        ' Nothing for State. Because "".Equals(Nothing) is False, comparing such a
                        ' record's State with Empty.State reports a difference.
                        .State = String.Empty
                        ' Area gets the same String.Empty value, so Empty has no Nothing strings
                        ' even though the parameterless constructor leaves them Nothing.
                        .Area = String.Empty
                        .Entity = String.Empty
                        ' ReportLevel is the last string, and after it all five strings on Empty
                        ' are String.Empty.
                        .ReportLevel = String.Empty
                        ' The figures are already zero from the field initializers, so Equals
                        ' finds no change. None of these fifty-four assignments raises anything or
                        ' alters a value.
                        .SOSLunchTotal = decimal.Zero
                        ' decimal.Zero and the initializer's New Decimal are the same value, 0.
                        ' Equals returns True, so the setter's If is False and the field is not
                        ' written.
                        .SOSLunchUnderLimit = decimal.Zero
                        .SOSLunch = decimal.Zero
                        .SOSDinnerTotal = decimal.Zero
                        .SOSDinnerUnderLimit = decimal.Zero
                        .SOSDinner = decimal.Zero
                        ' The month-to-date figures start here, and the same holds: each is
                        ' already 0.
                        .SOSLunchTotalMonthToDate = decimal.Zero
                        .SOSLunchUnderLimitMonthToDate = decimal.Zero
                        .SOSLunchMonthToDate = decimal.Zero
                        .SOSDinnerTotalMonthToDate = decimal.Zero
                        .SOSDinnerUnderLimitMonthToDate = decimal.Zero
                        .SOSDinnerMonthToDate = decimal.Zero
                        ' The year-to-date figures follow, each already 0.
                        .SOSLunchTotalYearToDate = decimal.Zero
                        .SOSLunchUnderLimitYearToDate = decimal.Zero
                        .SOSLunchYearToDate = decimal.Zero
                        .SOSDinnerTotalYearToDate = decimal.Zero
                        .SOSDinnerUnderLimitYearToDate = decimal.Zero
                        .SOSDinnerYearToDate = decimal.Zero
                        ' The period figures, like the day and span figures, stay at 0. That is
                        ' also the fallback the DataRow and IDictionary constructors pass for
                        ' absent figures.
                        .SOSLunchTotalPeriod1 = decimal.Zero
                        .SOSLunchUnderLimitPeriod1 = decimal.Zero
                        .SOSLunchPeriod1 = decimal.Zero
                        .SOSLunchTotalPeriod2 = decimal.Zero
                        .SOSLunchUnderLimitPeriod2 = decimal.Zero
                        .SOSLunchPeriod2 = decimal.Zero
                        .SOSLunchTotalPeriod3 = decimal.Zero
                        .SOSLunchUnderLimitPeriod3 = decimal.Zero
                        .SOSLunchPeriod3 = decimal.Zero
                        .SOSLunchTotalPeriod4 = decimal.Zero
                        .SOSLunchUnderLimitPeriod4 = decimal.Zero
                        .SOSLunchPeriod4 = decimal.Zero
                        .SOSLunchTotalPeriod5 = decimal.Zero
                        .SOSLunchUnderLimitPeriod5 = decimal.Zero
                        .SOSLunchPeriod5 = decimal.Zero
                        .SOSLunchTotalPeriod6 = decimal.Zero
                        .SOSLunchUnderLimitPeriod6 = decimal.Zero
                        .SOSLunchPeriod6 = decimal.Zero
                        ' The dinner period assignments begin here, after all lunch periods, as in
                        ' every other list.
                        .SOSDinnerTotalPeriod1 = decimal.Zero
                        .SOSDinnerUnderLimitPeriod1 = decimal.Zero
                        .SOSDinnerPeriod1 = decimal.Zero
                        .SOSDinnerTotalPeriod2 = decimal.Zero
                        .SOSDinnerUnderLimitPeriod2 = decimal.Zero
                        .SOSDinnerPeriod2 = decimal.Zero
                        .SOSDinnerTotalPeriod3 = decimal.Zero
                        .SOSDinnerUnderLimitPeriod3 = decimal.Zero
                        .SOSDinnerPeriod3 = decimal.Zero
                        .SOSDinnerTotalPeriod4 = decimal.Zero
                        .SOSDinnerUnderLimitPeriod4 = decimal.Zero
                        .SOSDinnerPeriod4 = decimal.Zero
                        .SOSDinnerTotalPeriod5 = decimal.Zero
                        .SOSDinnerUnderLimitPeriod5 = decimal.Zero
                        .SOSDinnerPeriod5 = decimal.Zero
                        .SOSDinnerTotalPeriod6 = decimal.Zero
                        .SOSDinnerUnderLimitPeriod6 = decimal.Zero
                        ' This is the 54th figure assignment, matching the 54 Decimal properties.
                        .SOSDinnerPeriod6 = decimal.Zero
                    End With
                    ' _empty is assigned only after every property has been set. If any setter
                    ' threw, _empty would stay Nothing and the next read would start again with a
                    ' new instance.
                    _empty = emptyInstance
                End If
                ' The same instance is returned on every call, never a copy.
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' This is the cache behind Items, where Nothing means not built. It is not marked
        ''' NonSerialized, so under &lt;Serializable()&gt; binary serialization a built cache is
        ''' written out with the other fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
    End Class
End Namespace
