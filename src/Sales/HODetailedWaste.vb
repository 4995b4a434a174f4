Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Sales

    ''' <summary>
    ''' One row of the head-office waste report: four location names, a report level, and the sales
    ''' and waste figures. A setter raises PropertyChanged only when the value really differs, and
    ''' every such change clears the Items cache.
    ''' </summary>
    <Serializable()> _
    Public Class HODetailedWaste
        Inherits EntityBase

        ''' <summary>
        ''' Hides the backing fields in the debugger, so each value appears once, under its
        ''' property.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _country As String
        ''' <summary>
        ''' _state, like _country above it, starts as Nothing. Only the dictionary constructor and
        ''' Empty put String.Empty in place of a missing value.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _state As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _area As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reportLevel As Int32 = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netSales As Decimal = 0
        ''' <summary>
        ''' No code here checks that the category figures below add up to TotalWaste. Each one is
        ''' stored exactly as supplied.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalWaste As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _notKnown As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _contaminated As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _damaged As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _dropped As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _expired As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _theft As Decimal = 0
        ''' <summary>
        ''' The month-to-date and year-to-date totals are separate stored values. Nothing in this
        ''' class derives them from the daily figures, so the loader or a setter must supply each
        ''' one.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalWasteMonthToDate As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netSalesMonthToDate As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalWasteYearToDate As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netSalesYearToDate As Decimal = 0
        ''' <summary>
        ''' With the parameterless constructor this stays at DateTime's default. The loading
        ''' constructors and Empty use MxConstants.DATETIME_NULL as the fallback instead.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _extraHeaderTextDate As DateTime
        ''' <summary>
        ''' The four raw and finished figures have no initialiser, so a record built with New()
        ''' holds 0 here. The DataRow and dictionary constructors and Empty put Decimal.MinValue
        ''' here when nothing is found.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _rawWaste As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _finishedWaste As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _rawWasteMonthToDate As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _finishedWasteMonthToDate As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As HODetailedWaste
        ''' <summary>
        ''' Cache behind Items. Nothing is the only sign that it is stale, and the next read of
        ''' Items rebuilds every entry from the fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Overridable like every property here. The constructors write the backing fields directly
        ''' and Items reads the fields, so an override's getter or setter is bypassed by both.
        ''' </summary>
        Public Overridable Property Country() As String
            Get
                Return Me._country
            End Get
            Set(ByVal value As String)
                ' Handles Nothing on either side. Equals is reached only when both values are set,
                ' because the first test already catches a Nothing field. String equality here is
                ' ordinal and case-sensitive, so "abc" to "ABC" counts as a change.
                If (Me._country Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing) AndAlso (Not Me._country.Equals(value))) OrElse ((value Is Nothing) AndAlso (Not Me._country Is Nothing)) Then
                    ' The field is written before the event is raised, so a handler that reads
                    ' Country during OnPropertyChanged sees the new value.
                    Me._country = value
                    ' Every setter must clear _items after a change. A setter that skips this
                    ' leaves Items returning the old boxed values.
                    _items = Nothing
                    ' The string is the property's own name. A rename must update this string, the
                    ' Items key and the PropertyInformation entry, which all use the same text.
                    Me.OnPropertyChanged("Country")
                End If
            End Set
        End Property

        Public Overridable Property State() As String
            Get
                Return Me._state
            End Get
            Set(ByVal value As String)
                ' Worked case: with _state Nothing, setting "" passes the first test and raises
                ' State. Setting "" again fails all three tests, and setting Nothing over ""
                ' passes the third.
                If (Me._state Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing) AndAlso (Not Me._state.Equals(value))) OrElse ((value Is Nothing) AndAlso (Not Me._state Is Nothing)) Then
                    Me._state = value
                    ' Cleared before the event is raised, so a handler that reads Items during
                    ' OnPropertyChanged gets a dictionary rebuilt with the new State.
                    _items = Nothing
                    Me.OnPropertyChanged("State")
                End If
            End Set
        End Property

        Public Overridable Property Area() As String
            Get
                Return Me._area
            End Get
            Set(ByVal value As String)
                ' When both _area and value are Nothing, all three tests are false. Nothing over
                ' Nothing therefore raises no event and keeps the cache.
                If (Me._area Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing) AndAlso (Not Me._area.Equals(value))) OrElse ((value Is Nothing) AndAlso (Not Me._area Is Nothing)) Then
                    Me._area = value
                    _items = Nothing
                    Me.OnPropertyChanged("Area")
                End If
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return Me._entity
            End Get
            Set(ByVal value As String)
                ' "North" over "North " counts as a change here, because Equals compares every
                ' character, trailing spaces included.
                If (Me._entity Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing) AndAlso (Not Me._entity.Equals(value))) OrElse ((value Is Nothing) AndAlso (Not Me._entity Is Nothing)) Then
                    Me._entity = value
                    _items = Nothing
                    Me.OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A value of 0 is both the field's starting value and what Nothing converts to when
        ''' assigned to this Int32.
        ''' </summary>
        Public Overridable Property ReportLevel() As Int32
            Get
                Return Me._reportLevel
            End Get
            Set(ByVal value As Int32)
                ' A boxed Int32 is never Nothing, so only the middle test can be true and the
                ' check reduces to Not Equals. Setting the same value raises no event and keeps
                ' the cached Items.
                If (CObj(Me._reportLevel) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._reportLevel.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._reportLevel) Is Nothing)) Then
                    Me._reportLevel = value
                    _items = Nothing
                    ' Example: changing ReportLevel from 0 to 2 stores 2, drops the cache and
                    ' raises the event. Setting 2 a second time does nothing.
                    Me.OnPropertyChanged("ReportLevel")
                End If
            End Set
        End Property

        Public Overridable Property NetSales() As Decimal
            Get
                Return Me._netSales
            End Get
            Set(ByVal value As Decimal)
                ' As with ReportLevel, this reduces to Not Equals. Decimal equality ignores scale,
                ' so setting 1.00 over 1.0 stores nothing and raises no event, and the old scale
                ' stays.
                If (CObj(Me._netSales) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._netSales.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._netSales) Is Nothing)) Then
                    Me._netSales = value
                    _items = Nothing
                    Me.OnPropertyChanged("NetSales")
                End If
            End Set
        End Property

        Public Overridable Property TotalWaste() As Decimal
            Get
                Return Me._totalWaste
            End Get
            Set(ByVal value As Decimal)
                ' Same reduced test as NetSales. Going from 12.5 to 13 raises TotalWaste, while
                ' going from 12.5 to 12.50 leaves the field, the cache and any listeners
                ' untouched.
                If (CObj(Me._totalWaste) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._totalWaste.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._totalWaste) Is Nothing)) Then
                    Me._totalWaste = value
                    _items = Nothing
                    Me.OnPropertyChanged("TotalWaste")
                End If
            End Set
        End Property

        Public Overridable Property NotKnown() As Decimal
            Get
                Return Me._notKnown
            End Get
            Set(ByVal value As Decimal)
                If (CObj(Me._notKnown) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._notKnown.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._notKnown) Is Nothing)) Then
                    Me._notKnown = value
                    _items = Nothing
                    Me.OnPropertyChanged("NotKnown")
                End If
            End Set
        End Property

        Public Overridable Property Contaminated() As Decimal
            Get
                Return Me._contaminated
            End Get
            Set(ByVal value As Decimal)
                ' None of the figure setters limit the range. A negative Contaminated is stored
                ' and reported like any other change.
                If (CObj(Me._contaminated) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._contaminated.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._contaminated) Is Nothing)) Then
                    Me._contaminated = value
                    _items = Nothing
                    Me.OnPropertyChanged("Contaminated")
                End If
            End Set
        End Property

        Public Overridable Property Damaged() As Decimal
            Get
                Return Me._damaged
            End Get
            Set(ByVal value As Decimal)
                If (CObj(Me._damaged) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._damaged.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._damaged) Is Nothing)) Then
                    Me._damaged = value
                    _items = Nothing
                    Me.OnPropertyChanged("Damaged")
                End If
            End Set
        End Property

        Public Overridable Property Dropped() As Decimal
            Get
                Return Me._dropped
            End Get
            Set(ByVal value As Decimal)
                ' Dropped follows the same Not Equals test, so assigning its current value, for
                ' example 0 on a fresh record, neither clears _items nor raises the event.
                If (CObj(Me._dropped) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._dropped.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._dropped) Is Nothing)) Then
                    Me._dropped = value
                    _items = Nothing
                    Me.OnPropertyChanged("Dropped")
                End If
            End Set
        End Property

        Public Overridable Property Expired() As Decimal
            Get
                Return Me._expired
            End Get
            Set(ByVal value As Decimal)
                If (CObj(Me._expired) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._expired.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._expired) Is Nothing)) Then
                    Me._expired = value
                    _items = Nothing
                    Me.OnPropertyChanged("Expired")
                End If
            End Set
        End Property

        Public Overridable Property Theft() As Decimal
            Get
                Return Me._theft
            End Get
            Set(ByVal value As Decimal)
                If (CObj(Me._theft) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._theft.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._theft) Is Nothing)) Then
                    Me._theft = value
                    _items = Nothing
                    Me.OnPropertyChanged("Theft")
                End If
            End Set
        End Property

        Public Overridable Property TotalWasteMonthToDate() As Decimal
            Get
                Return Me._totalWasteMonthToDate
            End Get
            Set(ByVal value As Decimal)
                ' The month-to-date setters follow the same pattern and do not touch the daily
                ' figures. Updating TotalWaste leaves TotalWasteMonthToDate as it was.
                If (CObj(Me._totalWasteMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._totalWasteMonthToDate.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._totalWasteMonthToDate) Is Nothing)) Then
                    Me._totalWasteMonthToDate = value
                    _items = Nothing
                    Me.OnPropertyChanged("TotalWasteMonthToDate")
                End If
            End Set
        End Property

        Public Overridable Property NetSalesMonthToDate() As Decimal
            Get
                Return Me._netSalesMonthToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(Me._netSalesMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._netSalesMonthToDate.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._netSalesMonthToDate) Is Nothing)) Then
                    Me._netSalesMonthToDate = value
                    _items = Nothing
                    Me.OnPropertyChanged("NetSalesMonthToDate")
                End If
            End Set
        End Property

        Public Overridable Property TotalWasteYearToDate() As Decimal
            Get
                Return Me._totalWasteYearToDate
            End Get
            Set(ByVal value As Decimal)
                ' Year-to-date figures are stored apart from the month-to-date ones. Nothing
                ' checks that a year total is at least its month total.
                If (CObj(Me._totalWasteYearToDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._totalWasteYearToDate.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._totalWasteYearToDate) Is Nothing)) Then
                    Me._totalWasteYearToDate = value
                    _items = Nothing
                    Me.OnPropertyChanged("TotalWasteYearToDate")
                End If
            End Set
        End Property

        Public Overridable Property NetSalesYearToDate() As Decimal
            Get
                Return Me._netSalesYearToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(Me._netSalesYearToDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._netSalesYearToDate.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._netSalesYearToDate) Is Nothing)) Then
                    Me._netSalesYearToDate = value
                    _items = Nothing
                    Me.OnPropertyChanged("NetSalesYearToDate")
                End If
            End Set
        End Property

        Public Overridable Property ExtraHeaderTextDate() As DateTime
            Get
                Return Me._extraHeaderTextDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only and ignores Kind. Setting the same instant
                ' with a different Kind raises no event and keeps the old Kind.
                If (CObj(Me._extraHeaderTextDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._extraHeaderTextDate.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._extraHeaderTextDate) Is Nothing)) Then
                    Me._extraHeaderTextDate = value
                    _items = Nothing
                    Me.OnPropertyChanged("ExtraHeaderTextDate")
                End If
            End Set
        End Property

        Public Overridable Property RawWaste() As Decimal
            Get
                Return Me._rawWaste
            End Get
            Set(ByVal value As Decimal)
                ' Setting Decimal.MinValue while the field already holds it raises nothing, so
                ' applying the loaders' fallback a second time changes nothing.
                If (CObj(Me._rawWaste) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._rawWaste.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._rawWaste) Is Nothing)) Then
                    Me._rawWaste = value
                    _items = Nothing
                    Me.OnPropertyChanged("RawWaste")
                End If
            End Set
        End Property

        Public Overridable Property FinishedWaste() As Decimal
            Get
                Return Me._finishedWaste
            End Get
            Set(ByVal value As Decimal)
                If (CObj(Me._finishedWaste) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._finishedWaste.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._finishedWaste) Is Nothing)) Then
                    Me._finishedWaste = value
                    _items = Nothing
                    Me.OnPropertyChanged("FinishedWaste")
                End If
            End Set
        End Property

        Public Overridable Property RawWasteMonthToDate() As Decimal
            Get
                Return Me._rawWasteMonthToDate
            End Get
            Set(ByVal value As Decimal)
                If (CObj(Me._rawWasteMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._rawWasteMonthToDate.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._rawWasteMonthToDate) Is Nothing)) Then
                    Me._rawWasteMonthToDate = value
                    _items = Nothing
                    Me.OnPropertyChanged("RawWasteMonthToDate")
                End If
            End Set
        End Property

        Public Overridable Property FinishedWasteMonthToDate() As Decimal
            Get
                Return Me._finishedWasteMonthToDate
            End Get
            Set(ByVal value As Decimal)
                ' This is the last entry in the full constructor, in Items and in
                ' PropertyInformation. A new property must be added to all three and given a
                ' setter that clears _items.
                If (CObj(Me._finishedWasteMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing) AndAlso (Not Me._finishedWasteMonthToDate.Equals(value))) OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._finishedWasteMonthToDate) Is Nothing)) Then
                    Me._finishedWasteMonthToDate = value
                    _items = Nothing
                    Me.OnPropertyChanged("FinishedWasteMonthToDate")
                End If
            End Set
        End Property
    
        ''' <summary>
        ''' Leaves text as Nothing, every figure at 0 and the date at DateTime's default. This
        ''' differs from Empty, which holds String.Empty, Decimal.MinValue and
        ''' MxConstants.DATETIME_NULL in those places.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal country As String, ByVal state As String, ByVal area As String, ByVal entity As String, ByVal reportLevel As Int32, ByVal netSales As Decimal, ByVal totalWaste As Decimal, ByVal notKnown As Decimal, ByVal contaminated As Decimal, ByVal damaged As Decimal, ByVal dropped As Decimal, ByVal expired As Decimal, ByVal theft As Decimal, ByVal totalWasteMonthToDate As Decimal, ByVal netSalesMonthToDate As Decimal, ByVal totalWasteYearToDate As Decimal, ByVal netSalesYearToDate As Decimal, ByVal extraHeaderTextDate As DateTime, ByVal rawWaste As Decimal, ByVal finishedWaste As Decimal, ByVal rawWasteMonthToDate As Decimal, ByVal finishedWasteMonthToDate As Decimal)
            ' Assigns the fields directly, so no PropertyChanged is raised. _items stays Nothing
            ' until Items is first read.
            MyBase.New()
            ' Text is stored exactly as passed, Nothing included. This constructor applies none of
            ' the String.Empty or Decimal.MinValue fallbacks that the loading constructors use.
            Me._country = country
            Me._state = state
            Me._area = area
            Me._entity = entity
            Me._reportLevel = reportLevel
            Me._netSales = netSales
            Me._totalWaste = totalWaste
            Me._notKnown = notKnown
            Me._contaminated = contaminated
            Me._damaged = damaged
            Me._dropped = dropped
            Me._expired = expired
            Me._theft = theft
            Me._totalWasteMonthToDate = totalWasteMonthToDate
            Me._netSalesMonthToDate = netSalesMonthToDate
            Me._totalWasteYearToDate = totalWasteYearToDate
            Me._netSalesYearToDate = netSalesYearToDate
            ' The date is stored as given. A caller that wants the loaders' fallback date must
            ' pass MxConstants.DATETIME_NULL itself.
            Me._extraHeaderTextDate = extraHeaderTextDate
            Me._rawWaste = rawWaste
            Me._finishedWaste = finishedWaste
            Me._rawWasteMonthToDate = rawWasteMonthToDate
            Me._finishedWasteMonthToDate = finishedWasteMonthToDate
        End Sub

        Public Sub New(ByVal row As DataRow)
            MyBase.New()
            ' Column names equal property names. Strings take Nothing as their fallback here,
            ' whereas the dictionary constructor and Empty use String.Empty. A row and a
            ' dictionary can therefore load the same missing text differently.
            Me._country = DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
            Me._state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
            Me._area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
            Me._entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
            ' A fallback of Nothing for Int32 or Decimal is that type's default, 0.
            Me._reportLevel = DataHelper.TryGetValueFromRow(Of Int32)(row, "ReportLevel", Nothing)
            Me._netSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSales", Nothing)
            Me._totalWaste = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TotalWaste", Nothing)
            Me._notKnown = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NotKnown", Nothing)
            Me._contaminated = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Contaminated", Nothing)
            Me._damaged = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Damaged", Nothing)
            Me._dropped = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Dropped", Nothing)
            Me._expired = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Expired", Nothing)
            Me._theft = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Theft", Nothing)
            Me._totalWasteMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TotalWasteMonthToDate", Nothing)
            Me._netSalesMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSalesMonthToDate", Nothing)
            Me._totalWasteYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TotalWasteYearToDate", Nothing)
            Me._netSalesYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSalesYearToDate", Nothing)
            ' The date falls back to MxConstants.DATETIME_NULL, the same value Empty sets, so a
            ' row without a date loads with Empty's date.
            Me._extraHeaderTextDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "ExtraHeaderTextDate", MxConstants.DATETIME_NULL)
            ' These four take Decimal.MinValue as their fallback rather than 0, matching Empty.
            ' Any total or comparison over them must allow for that value.
            Me._rawWaste = DataHelper.TryGetValueFromRow(Of Decimal)(row, "RawWaste", Decimal.MinValue)
            Me._finishedWaste = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FinishedWaste", Decimal.MinValue)
            Me._rawWasteMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "RawWasteMonthToDate", Decimal.MinValue)
            Me._finishedWasteMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FinishedWasteMonthToDate", Decimal.MinValue)
        End Sub

        ''' <summary>
        ''' The keys read here are the same names that Items uses and that the DataRow constructor
        ''' uses as column names, so all three must change together.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            ' Strings fall back to String.Empty here. This matches Empty but not the DataRow
            ' constructor.
            Me._country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
            Me._state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
            Me._area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
            Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            Me._reportLevel = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ReportLevel", Nothing)
            Me._netSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Nothing)
            Me._totalWaste = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalWaste", Nothing)
            Me._notKnown = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NotKnown", Nothing)
            Me._contaminated = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Contaminated", Nothing)
            Me._damaged = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Damaged", Nothing)
            Me._dropped = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Dropped", Nothing)
            Me._expired = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Expired", Nothing)
            Me._theft = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Theft", Nothing)
            Me._totalWasteMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalWasteMonthToDate", Nothing)
            Me._netSalesMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSalesMonthToDate", Nothing)
            Me._totalWasteYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalWasteYearToDate", Nothing)
            Me._netSalesYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSalesYearToDate", Nothing)
            Me._extraHeaderTextDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ExtraHeaderTextDate", MxConstants.DATETIME_NULL)
            Me._rawWaste = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "RawWaste", Decimal.MinValue)
            Me._finishedWaste = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FinishedWaste", Decimal.MinValue)
            Me._rawWasteMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "RawWasteMonthToDate", Decimal.MinValue)
            Me._finishedWasteMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FinishedWasteMonthToDate", Decimal.MinValue)
        End Sub

        ''' <summary>
        ''' XmlSerializer cannot handle a Dictionary, so this cache is kept out of XML output.
        ''' </summary>
        <XmlIgnore()> _
        Public Overloads Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built once and reused until a setter clears it. It holds boxed copies taken at
                ' build time, so a field written directly afterwards would not show here. The
                ' constructors write fields directly only because _items is still Nothing then.
                ' Each key must match its property name, and Add throws on a duplicate key.
                If (_items Is Nothing) Then
                    ' A new dictionary is made each time the cache is stale. A caller still
                    ' holding the previous one keeps its old values.
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Country", Me._country)
                    _items.Add("State", Me._state)
                    _items.Add("Area", Me._area)
                    _items.Add("Entity", Me._entity)
                    ' Int32, Decimal and DateTime values are boxed here, so editing an entry in
                    ' the returned dictionary changes neither the field nor the property.
                    _items.Add("ReportLevel", Me._reportLevel)
                    _items.Add("NetSales", Me._netSales)
                    _items.Add("TotalWaste", Me._totalWaste)
                    _items.Add("NotKnown", Me._notKnown)
                    _items.Add("Contaminated", Me._contaminated)
                    _items.Add("Damaged", Me._damaged)
                    _items.Add("Dropped", Me._dropped)
                    _items.Add("Expired", Me._expired)
                    _items.Add("Theft", Me._theft)
                    _items.Add("TotalWasteMonthToDate", Me._totalWasteMonthToDate)
                    _items.Add("NetSalesMonthToDate", Me._netSalesMonthToDate)
                    _items.Add("TotalWasteYearToDate", Me._totalWasteYearToDate)
                    _items.Add("NetSalesYearToDate", Me._netSalesYearToDate)
                    _items.Add("ExtraHeaderTextDate", Me._extraHeaderTextDate)
                    _items.Add("RawWaste", Me._rawWaste)
                    _items.Add("FinishedWaste", Me._finishedWaste)
                    _items.Add("RawWasteMonthToDate", Me._rawWasteMonthToDate)
                    _items.Add("FinishedWasteMonthToDate", Me._finishedWasteMonthToDate)
                End If
                ' Returns the cached instance itself. A caller that adds or replaces entries
                ' changes what later reads of Items return, until a setter clears the cache.
                Return _items
            End Get
        End Property

        Public Overloads Shared ReadOnly Property Empty() As HODetailedWaste
            Get
                ' Created on first read and then shared by every caller. Because the setters are
                ' public, changing a property on this instance changes what every later read of
                ' Empty returns.
                If (_empty Is Nothing) Then
                    ' Built with the parameterless constructor and then the public setters, so
                    ' each value goes through the same change test as any other assignment.
                    Dim emptyInstance As New HODetailedWaste
                    With emptyInstance
                        .Country = String.Empty
                        .State = String.Empty
                        .Area = String.Empty
                        .Entity = String.Empty
                        ' Nothing converts to 0 here, the fields' starting value, so these setters
                        ' raise no event. The String.Empty and Decimal.MinValue assignments do
                        ' raise one.
                        .ReportLevel = Nothing
                        .NetSales = Nothing
                        .TotalWaste = Nothing
                        .NotKnown = Nothing
                        .Contaminated = Nothing
                        .Damaged = Nothing
                        .Dropped = Nothing
                        .Expired = Nothing
                        .Theft = Nothing
                        .TotalWasteMonthToDate = Nothing
                        .NetSalesMonthToDate = Nothing
                        .TotalWasteYearToDate = Nothing
                        .NetSalesYearToDate = Nothing
                        ' The date and the four raw and finished figures use the same fallbacks as
                        ' the DataRow and dictionary constructors.
                        .ExtraHeaderTextDate = MxConstants.DATETIME_NULL
                        ' Totals taken over Empty's figures include these four as
                        ' Decimal.MinValue. Adding two of them overflows Decimal and throws
                        ' OverflowException.
                        .RawWaste = Decimal.MinValue
                        .FinishedWaste = Decimal.MinValue
                        .RawWasteMonthToDate = Decimal.MinValue
                        .FinishedWasteMonthToDate = Decimal.MinValue
                    End With
                    ' Stored only after every property above is set, so the shared instance
                    ' already holds all of these values.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
    
        ''' <summary>
        ''' Lists the properties in a fixed order, and this list is what CreateReader hands to the
        ''' reader. GetProperty returns Nothing for a name that does not match, so renaming a
        ''' property without updating its string here passes Nothing to Add.
        ''' </summary>
        Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' A new collection is built on every call, so a caller that changes it affects no
            ' other caller.
            Dim piList As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection
            ' The lookup uses this class, not a record's runtime type, so properties added by a
            ' subclass are not in the list.
            Dim type As System.Type = GetType(HODetailedWaste)
            ' GetProperty matches public property names exactly, case included. "country" would
            ' return Nothing.
            piList.Add(type.GetProperty("Country"))
            piList.Add(type.GetProperty("State"))
            piList.Add(type.GetProperty("Area"))
            piList.Add(type.GetProperty("Entity"))
            piList.Add(type.GetProperty("ReportLevel"))
            piList.Add(type.GetProperty("NetSales"))
            piList.Add(type.GetProperty("TotalWaste"))
            piList.Add(type.GetProperty("NotKnown"))
            piList.Add(type.GetProperty("Contaminated"))
            piList.Add(type.GetProperty("Damaged"))
            piList.Add(type.GetProperty("Dropped"))
            piList.Add(type.GetProperty("Expired"))
            piList.Add(type.GetProperty("Theft"))
            piList.Add(type.GetProperty("TotalWasteMonthToDate"))
            piList.Add(type.GetProperty("NetSalesMonthToDate"))
            piList.Add(type.GetProperty("TotalWasteYearToDate"))
            piList.Add(type.GetProperty("NetSalesYearToDate"))
            ' ExtraHeaderTextDate is the only DateTime in the list and ReportLevel the only Int32.
            ' The other twenty entries are String or Decimal.
            piList.Add(type.GetProperty("ExtraHeaderTextDate"))
            piList.Add(type.GetProperty("RawWaste"))
            piList.Add(type.GetProperty("FinishedWaste"))
            piList.Add(type.GetProperty("RawWasteMonthToDate"))
            piList.Add(type.GetProperty("FinishedWasteMonthToDate"))
            Return piList
        End Function
        ' Replace PropertyInformation() with ReaderPropertyInformation() if you can't read directly to this DO

        Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            ' Returns the same list unchanged. CreateReader reads its columns through this method,
            ' so a different reader mapping belongs here.
            Return PropertyInformation()
        End Function
    End Class
    
    ''' <summary>
    ''' A list of report rows that can be filled from a DataTable and read back through a data
    ''' reader.
    ''' </summary>
    <Serializable()> _
    Public Class HODetailedWasteList
        Inherits List(Of HODetailedWaste)

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Copies the records from collection in enumeration order. A collection of Nothing makes
        ''' the List constructor throw ArgumentNullException.
        ''' </summary>
        Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of HODetailedWaste))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' One record per row, in table order. An empty table gives an empty list, and a table of
        ''' Nothing throws when Rows is read.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                ' Each row goes through the DataRow constructor, so a missing column loads that
                ' constructor's fallback: Nothing for text, 0 for most figures, and
                ' Decimal.MinValue for the raw and finished figures.
                Me.Add(New HODetailedWaste(row))
            Next
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            ' Copies the references into a new list. Adding or removing items on either list
            ' leaves the other unchanged, but the records themselves are shared.
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' ReaderPropertyInformation builds a fresh collection through PropertyInformation on each
        ''' call, so each reader gets its own column list.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of HODetailedWaste)
            ' Passes this list itself, not a copy, together with the columns from
            ' ReaderPropertyInformation.
            Return New MxBusinessObjectDataReader(Of HODetailedWaste)(Me, HODetailedWaste.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
