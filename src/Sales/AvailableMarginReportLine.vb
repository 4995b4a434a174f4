Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Sales
''' <summary>
''' One report line: five text keys (country, state, area, entity, report level) and 24 decimal
''' figures. There are sales and margin for current, last year, month to date and year to date, each
''' with a last-year pair and a _LikeTotal twin. A new figure must be added to the fields, the
''' property list, all three filling constructors, Items, Empty and PropertyInformation, because
''' each keeps its own hand-written list.
''' </summary>
<Serializable>
Public Class AvailableMarginReportLine
    Inherits EntityBase

#Region " Private Fields "

    ''' <summary>
    ''' Hiding the backing fields keeps the debugger view to the public properties, so each value
    ''' shows once.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _country As String
    ''' <summary>
    ''' The five text fields hold whatever was passed in, because nothing in this class trims,
    ''' upper-cases or checks them. A default-constructed line and the row constructor can leave
    ''' them as Nothing, while Empty and the dictionary constructor use String.Empty. Code that
    ''' tests a key for blank must therefore accept both.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _state As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _area As String
    ''' <summary>
    ''' Area and Entity sit between State and ReportLevel in every hand-written list in this class.
    ''' Keeping that order in the fields, constructors, Items and PropertyInformation lets those
    ''' lists be checked against each other line by line.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _reportLevel As String
    ''' <summary>
    ''' Assigning Nothing to a Decimal gives its default value, 0D, so each figure starts at zero.
    ''' Decimal cannot hold a missing value, so a figure that was never filled reads the same as a
    ''' real zero, and nothing in this class can tell the two apart.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sales As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _margin As Decimal = Nothing
    ''' <summary>
    ''' The figures come in sales-then-margin pairs, and each period's current pair is followed by
    ''' its last-year pair. Month to date and year to date repeat the pattern set by Sales, Margin,
    ''' SalesLastYear and MarginLastYear.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesLastYear As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginLastYear As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesMonthToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginMonthToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesMonthToDateLastYear As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginMonthToDateLastYear As Decimal = Nothing
    ''' <summary>
    ''' Year to date is the third period group, after the plain and month-to-date groups. Its four
    ''' fields close the first block of twelve figures.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesYearToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginYearToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesYearToDateLastYear As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginYearToDateLastYear As Decimal = Nothing
    ''' <summary>
    ''' The second block of twelve repeats the first block name for name, in the same order, with a
    ''' _LikeTotal suffix. Each is stored on its own: no code here derives a _LikeTotal figure from
    ''' its plain twin or checks that the two agree.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sales_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _margin_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesLastYear_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginLastYear_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesMonthToDate_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginMonthToDate_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesMonthToDateLastYear_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginMonthToDateLastYear_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesYearToDate_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginYearToDate_LikeTotal As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesYearToDateLastYear_LikeTotal As Decimal = Nothing
    ''' <summary>
    ''' This is the last of the 24 figure fields, and every list in the class ends with it. A new
    ''' figure appended after it must also be appended at the end of each list, so positions stay
    ''' aligned.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _marginYearToDateLastYear_LikeTotal As Decimal = Nothing

    ''' <summary>
    ''' Cached name-to-value snapshot built by Items. Any setter that changes a value sets it back
    ''' to Nothing so the next read rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Overridable lets a derived class replace these accessors. _items is Private, so an override
    ''' that stores the value without calling this base setter leaves the cache uncleared, and Items
    ''' keeps returning the old value.
    ''' </summary>
    Public Overridable Property Country() As String
        Get
            ' Returns the stored reference as it is. The result may be Nothing, String.Empty or
            ' text, depending on how the line was created and what was last assigned.
            Return _country
        End Get
        Set(value As String)
            ' A change is raised for null to text, text to different text, and text to null. When
            ' _country is Nothing the first clause already succeeds, so _country.Equals is never
            ' reached on a null field. String.Equals is ordinal and case-sensitive, so "north" to
            ' "North" counts as a change. Setting the same text raises nothing.
            If _country Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _country.Equals(value) OrElse value Is Nothing AndAlso _country IsNot Nothing) Then
                _country = value
                ' The cache is cleared before the event fires, so a handler that reads Items during
                ' this call gets the new value.
                ' Without this reset Items would keep returning the values from before the change.
                _items = Nothing
                ' The name passed to OnPropertyChanged is a plain string literal that the compiler
                ' does not tie to the property. Renaming the property without editing this text
                ' leaves the event reporting the old name.
                OnPropertyChanged("Country")
            End If
        End Set
    End Property

    ''' <summary>
    ''' State uses the same change test, cache reset and order of steps as Country.
    ''' </summary>
    Public Overridable Property State() As String
        Get
            Return _state
        End Get
        Set(value As String)
            ' Worked trace with _state = "WA". Assigning "WA" makes all three clauses false: the
            ' field is not Nothing, the strings are equal, and value is not Nothing, so nothing is
            ' raised. Assigning Nothing makes only the last clause true, so the field is cleared
            ' and an event is raised.
            If _state Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _state.Equals(value) OrElse value Is Nothing AndAlso _state IsNot Nothing) Then
                _state = value
                _items = Nothing
                OnPropertyChanged("State")
            End If
        End Set
    End Property

    Public Overridable Property Area() As String
        Get
            Return _area
        End Get
        Set(value As String)
            ' AndAlso binds tighter than OrElse in Visual Basic, so the condition splits into
            ' three alternatives. These are: field Nothing and value set; value set and different;
            ' or value Nothing and field set. Nothing is raised only when both are Nothing or both
            ' hold equal text.
            If _area Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _area.Equals(value) OrElse value Is Nothing AndAlso _area IsNot Nothing) Then
                ' Nothing and String.Empty count as different values here. Assigning "" to an Area
                ' that is Nothing passes the first clause and raises a change, and assigning
                ' Nothing over "" passes the last clause.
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
        Set(value As String)
            ' Text is compared exactly, with no trimming, so " East" and "East" are different
            ' values. Assigning either one over the other raises a change.
            If _entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value) OrElse value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReportLevel is free text like the other keys, and this class does not restrict it to any set
    ''' of values.
    ''' </summary>
    Public Overridable Property ReportLevel() As String
        Get
            Return _reportLevel
        End Get
        Set(value As String)
            If _reportLevel Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _reportLevel.Equals(value) OrElse value Is Nothing AndAlso _reportLevel IsNot Nothing) Then
                _reportLevel = value
                ' Any change discards the whole snapshot rather than updating the one dictionary
                ' entry. The next Items read then rebuilds all 29 entries from the fields.
                _items = Nothing
                OnPropertyChanged("ReportLevel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sales is the first of the 24 Decimal properties. Their setters differ from the text ones
    ''' only in boxing both sides with CObj before the Nothing tests.
    ''' </summary>
    Public Overridable Property Sales() As Decimal
        Get
            Return _sales
        End Get
        Set(value As Decimal)
            ' A boxed Decimal is never Nothing, so only Decimal.Equals decides here. It compares
            ' by numeric value, so going from 1.0 to 1.00 raises no change, while 1.0 to 1.01
            ' does. The other Decimal setters below follow the same rule.
            If CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sales.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing) Then
                ' Every setter keeps this order: write the field, clear the cache, then raise the
                ' event. A handler that reads the property or Items during the event therefore
                ' sees the new value.
                _sales = value
                _items = Nothing
                OnPropertyChanged("Sales")
            End If
        End Set
    End Property

    Public Overridable Property Margin() As Decimal
        Get
            Return _margin
        End Get
        Set(value As Decimal)
            ' Worked trace with _margin = 0. Assigning 0 leaves the middle clause false, because
            ' 0.Equals(0) is true, so nothing is raised. Assigning 12.5 makes the middle clause
            ' true, so 12.5 is stored, the cache cleared and "Margin" raised.
            If CObj(_margin) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _margin.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_margin) IsNot Nothing) Then
                _margin = value
                _items = Nothing
                OnPropertyChanged("Margin")
            End If
        End Set
    End Property

    Public Overridable Property SalesLastYear() As Decimal
        Get
            ' The figure is returned exactly as stored, with no rounding or scaling on the way
            ' out.
            Return _salesLastYear
        End Get
        Set(value As Decimal)
            ' There is no range check, so negative values and values at any scale Decimal allows
            ' are stored as given.
            If CObj(_salesLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesLastYear.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesLastYear) IsNot Nothing) Then
                _salesLastYear = value
                _items = Nothing
                OnPropertyChanged("SalesLastYear")
            End If
        End Set
    End Property

    Public Overridable Property MarginLastYear() As Decimal
        Get
            Return _marginLastYear
        End Get
        Set(value As Decimal)
            If CObj(_marginLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginLastYear.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginLastYear) IsNot Nothing) Then
                _marginLastYear = value
                _items = Nothing
                OnPropertyChanged("MarginLastYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Month-to-date figures are separate stored values, not running sums. Setting SalesMonthToDate
    ''' changes no other figure, including SalesYearToDate.
    ''' </summary>
    Public Overridable Property SalesMonthToDate() As Decimal
        Get
            Return _salesMonthToDate
        End Get
        Set(value As Decimal)
            If CObj(_salesMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesMonthToDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesMonthToDate) IsNot Nothing) Then
                _salesMonthToDate = value
                _items = Nothing
                OnPropertyChanged("SalesMonthToDate")
            End If
        End Set
    End Property

    Public Overridable Property MarginMonthToDate() As Decimal
        Get
            Return _marginMonthToDate
        End Get
        Set(value As Decimal)
            ' Equal values at different scales count as no change. A stored MarginMonthToDate of
            ' 3.50 that is assigned 3.5 stays 3.50, because the field is only written when a
            ' change is found.
            If CObj(_marginMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginMonthToDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginMonthToDate) IsNot Nothing) Then
                _marginMonthToDate = value
                _items = Nothing
                OnPropertyChanged("MarginMonthToDate")
            End If
        End Set
    End Property

    Public Overridable Property SalesMonthToDateLastYear() As Decimal
        Get
            Return _salesMonthToDateLastYear
        End Get
        Set(value As Decimal)
            ' This event name must match the property name letter for letter. The compiler checks
            ' neither this literal nor the property name against the other.
            If CObj(_salesMonthToDateLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesMonthToDateLastYear.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesMonthToDateLastYear) IsNot Nothing) Then
                _salesMonthToDateLastYear = value
                _items = Nothing
                OnPropertyChanged("SalesMonthToDateLastYear")
            End If
        End Set
    End Property

    Public Overridable Property MarginMonthToDateLastYear() As Decimal
        Get
            Return _marginMonthToDateLastYear
        End Get
        Set(value As Decimal)
            If CObj(_marginMonthToDateLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginMonthToDateLastYear.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginMonthToDateLastYear) IsNot Nothing) Then
                _marginMonthToDateLastYear = value
                _items = Nothing
                OnPropertyChanged("MarginMonthToDateLastYear")
            End If
        End Set
    End Property

    Public Overridable Property SalesYearToDate() As Decimal
        Get
            Return _salesYearToDate
        End Get
        Set(value As Decimal)
            If CObj(_salesYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesYearToDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesYearToDate) IsNot Nothing) Then
                _salesYearToDate = value
                _items = Nothing
                OnPropertyChanged("SalesYearToDate")
            End If
        End Set
    End Property

    Public Overridable Property MarginYearToDate() As Decimal
        Get
            Return _marginYearToDate
        End Get
        Set(value As Decimal)
            ' Year-to-date and month-to-date figures are not checked against each other. A
            ' month-to-date value larger than the year-to-date one is stored as given.
            If CObj(_marginYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginYearToDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginYearToDate) IsNot Nothing) Then
                _marginYearToDate = value
                _items = Nothing
                OnPropertyChanged("MarginYearToDate")
            End If
        End Set
    End Property

    Public Overridable Property SalesYearToDateLastYear() As Decimal
        Get
            Return _salesYearToDateLastYear
        End Get
        Set(value As Decimal)
            If CObj(_salesYearToDateLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesYearToDateLastYear.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesYearToDateLastYear) IsNot Nothing) Then
                _salesYearToDateLastYear = value
                _items = Nothing
                OnPropertyChanged("SalesYearToDateLastYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the last of the twelve plain figures. Its _LikeTotal twin below has the same name
    ''' with the suffix added.
    ''' </summary>
    Public Overridable Property MarginYearToDateLastYear() As Decimal
        Get
            Return _marginYearToDateLastYear
        End Get
        Set(value As Decimal)
            If CObj(_marginYearToDateLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginYearToDateLastYear.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginYearToDateLastYear) IsNot Nothing) Then
                _marginYearToDateLastYear = value
                _items = Nothing
                OnPropertyChanged("MarginYearToDateLastYear")
            End If
        End Set
    End Property

    Public Overridable Property Sales_LikeTotal() As Decimal
        Get
            Return _sales_LikeTotal
        End Get
        Set(value As Decimal)
            ' A _LikeTotal setter raises an event under its own name only. Changing
            ' Sales_LikeTotal raises "Sales_LikeTotal", not "Sales".
            If CObj(_sales_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sales_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_sales_LikeTotal) IsNot Nothing) Then
                _sales_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("Sales_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property Margin_LikeTotal() As Decimal
        Get
            Return _margin_LikeTotal
        End Get
        Set(value As Decimal)
            ' Margin and Margin_LikeTotal hold separate values. For example, setting Margin to 40
            ' leaves Margin_LikeTotal at whatever it held before.
            If CObj(_margin_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _margin_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_margin_LikeTotal) IsNot Nothing) Then
                _margin_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("Margin_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property SalesLastYear_LikeTotal() As Decimal
        Get
            Return _salesLastYear_LikeTotal
        End Get
        Set(value As Decimal)
            If CObj(_salesLastYear_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesLastYear_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesLastYear_LikeTotal) IsNot Nothing) Then
                _salesLastYear_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("SalesLastYear_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property MarginLastYear_LikeTotal() As Decimal
        Get
            Return _marginLastYear_LikeTotal
        End Get
        Set(value As Decimal)
            If CObj(_marginLastYear_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginLastYear_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginLastYear_LikeTotal) IsNot Nothing) Then
                _marginLastYear_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("MarginLastYear_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property SalesMonthToDate_LikeTotal() As Decimal
        Get
            Return _salesMonthToDate_LikeTotal
        End Get
        Set(value As Decimal)
            If CObj(_salesMonthToDate_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesMonthToDate_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesMonthToDate_LikeTotal) IsNot Nothing) Then
                _salesMonthToDate_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("SalesMonthToDate_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property MarginMonthToDate_LikeTotal() As Decimal
        Get
            Return _marginMonthToDate_LikeTotal
        End Get
        Set(value As Decimal)
            If CObj(_marginMonthToDate_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginMonthToDate_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginMonthToDate_LikeTotal) IsNot Nothing) Then
                _marginMonthToDate_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("MarginMonthToDate_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property SalesMonthToDateLastYear_LikeTotal() As Decimal
        Get
            Return _salesMonthToDateLastYear_LikeTotal
        End Get
        Set(value As Decimal)
            If CObj(_salesMonthToDateLastYear_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesMonthToDateLastYear_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesMonthToDateLastYear_LikeTotal) IsNot Nothing) Then
                _salesMonthToDateLastYear_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("SalesMonthToDateLastYear_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property MarginMonthToDateLastYear_LikeTotal() As Decimal
        Get
            Return _marginMonthToDateLastYear_LikeTotal
        End Get
        Set(value As Decimal)
            If CObj(_marginMonthToDateLastYear_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginMonthToDateLastYear_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginMonthToDateLastYear_LikeTotal) IsNot Nothing) Then
                _marginMonthToDateLastYear_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("MarginMonthToDateLastYear_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property SalesYearToDate_LikeTotal() As Decimal
        Get
            Return _salesYearToDate_LikeTotal
        End Get
        Set(value As Decimal)
            If CObj(_salesYearToDate_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesYearToDate_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesYearToDate_LikeTotal) IsNot Nothing) Then
                _salesYearToDate_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("SalesYearToDate_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property MarginYearToDate_LikeTotal() As Decimal
        Get
            Return _marginYearToDate_LikeTotal
        End Get
        Set(value As Decimal)
            If CObj(_marginYearToDate_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginYearToDate_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginYearToDate_LikeTotal) IsNot Nothing) Then
                _marginYearToDate_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("MarginYearToDate_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property SalesYearToDateLastYear_LikeTotal() As Decimal
        Get
            Return _salesYearToDateLastYear_LikeTotal
        End Get
        Set(value As Decimal)
            If CObj(_salesYearToDateLastYear_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesYearToDateLastYear_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_salesYearToDateLastYear_LikeTotal) IsNot Nothing) Then
                _salesYearToDateLastYear_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("SalesYearToDateLastYear_LikeTotal")
            End If
        End Set
    End Property

    Public Overridable Property MarginYearToDateLastYear_LikeTotal() As Decimal
        Get
            Return _marginYearToDateLastYear_LikeTotal
        End Get
        Set(value As Decimal)
            ' This is the last setter. Each of the 29 setters clears the same _items cache, so a
            ' change to any one property invalidates the whole Items snapshot.
            If CObj(_marginYearToDateLastYear_LikeTotal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _marginYearToDateLastYear_LikeTotal.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_marginYearToDateLastYear_LikeTotal) IsNot Nothing) Then
                _marginYearToDateLastYear_LikeTotal = value
                _items = Nothing
                OnPropertyChanged("MarginYearToDateLastYear_LikeTotal")
            End If
        End Set
    End Property

#End Region

#Region " Default Constructor "

    ''' <summary>
    ''' Leaves the five text fields as Nothing and every figure at 0, with no change events.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " Copy Constructor implementation "
    ''' <summary>
    ''' Takes every value by position and writes the fields directly, so no PropertyChanged is
    ''' raised and the Items cache starts empty. The 24 figures are all Decimal, so two swapped
    ''' arguments still compile and silently land in the wrong field. Keep the argument order
    ''' identical to the field order.
    ''' </summary>
    Public Sub New(country As String, state As String, area As String, entity As String, reportLevel As String, sales As Decimal, margin As Decimal, salesLastYear As Decimal, marginLastYear As Decimal, salesMonthToDate As Decimal, marginMonthToDate As Decimal, salesMonthToDateLastYear As Decimal, marginMonthToDateLastYear As Decimal, salesYearToDate As Decimal, marginYearToDate As Decimal, salesYearToDateLastYear As Decimal, marginYearToDateLastYear As Decimal, sales_LikeTotal As Decimal, margin_LikeTotal As Decimal, salesLastYear_LikeTotal As Decimal, marginLastYear_LikeTotal As Decimal, salesMonthToDate_LikeTotal As Decimal, marginMonthToDate_LikeTotal As Decimal, salesMonthToDateLastYear_LikeTotal As Decimal, marginMonthToDateLastYear_LikeTotal As Decimal, salesYearToDate_LikeTotal As Decimal, marginYearToDate_LikeTotal As Decimal, salesYearToDateLastYear_LikeTotal As Decimal, marginYearToDateLastYear_LikeTotal As Decimal)
        ' The text arguments are stored as given, Nothing included. Unlike the row and dictionary
        ' constructors, this one has no fallback value.
        _country = country
        _state = state
        _area = area
        _entity = entity
        _reportLevel = reportLevel
        ' Decimal arguments are copied by value, so later changes to the caller's variables do not
        ' reach this line.
        _sales = sales
        _margin = margin
        _salesLastYear = salesLastYear
        _marginLastYear = marginLastYear
        _salesMonthToDate = salesMonthToDate
        _marginMonthToDate = marginMonthToDate
        _salesMonthToDateLastYear = salesMonthToDateLastYear
        _marginMonthToDateLastYear = marginMonthToDateLastYear
        _salesYearToDate = salesYearToDate
        _marginYearToDate = marginYearToDate
        _salesYearToDateLastYear = salesYearToDateLastYear
        _marginYearToDateLastYear = marginYearToDateLastYear
        ' The twelve _LikeTotal arguments follow in the same period order as the twelve plain
        ' figures above. Argument 18 pairs with argument 6, argument 19 with argument 7, and so on
        ' up to argument 29 with argument 17.
        _sales_LikeTotal = sales_LikeTotal
        _margin_LikeTotal = margin_LikeTotal
        _salesLastYear_LikeTotal = salesLastYear_LikeTotal
        _marginLastYear_LikeTotal = marginLastYear_LikeTotal
        _salesMonthToDate_LikeTotal = salesMonthToDate_LikeTotal
        _marginMonthToDate_LikeTotal = marginMonthToDate_LikeTotal
        _salesMonthToDateLastYear_LikeTotal = salesMonthToDateLastYear_LikeTotal
        _marginMonthToDateLastYear_LikeTotal = marginMonthToDateLastYear_LikeTotal
        _salesYearToDate_LikeTotal = salesYearToDate_LikeTotal
        _marginYearToDate_LikeTotal = marginYearToDate_LikeTotal
        _salesYearToDateLastYear_LikeTotal = salesYearToDateLastYear_LikeTotal
        ' Because no setter runs, _items is still Nothing. The first Items read after construction
        ' builds the snapshot from these values.
        _marginYearToDateLastYear_LikeTotal = marginYearToDateLastYear_LikeTotal
    End Sub

    ''' <summary>
    ''' Fills the fields directly from a row by column name, with no change events. The column names
    ''' must match the property names exactly.
    ''' </summary>
    Public Sub New(row As DataRow)
        ' Casting Nothing to String makes the call resolve for a String result, not Object. The
        ' text fallback here is Nothing, while the dictionary constructor passes an empty string.
        ' Callers can therefore see either for an absent key, depending on the source.
        _country = DataHelper.TryGetValueFromRow(row, "Country", DirectCast(Nothing, String))
        ' Each column is read by its own call, in field order. A change to one column name affects
        ' only its own field.
        _state = DataHelper.TryGetValueFromRow(row, "State", DirectCast(Nothing, String))
        _area = DataHelper.TryGetValueFromRow(row, "Area", DirectCast(Nothing, String))
        _entity = DataHelper.TryGetValueFromRow(row, "Entity", DirectCast(Nothing, String))
        _reportLevel = DataHelper.TryGetValueFromRow(row, "ReportLevel", DirectCast(Nothing, String))
        ' The 0D literal makes the fallback and the result Decimal. A plain 0 would be an Integer.
        _sales = DataHelper.TryGetValueFromRow(row, "Sales", 0D)
        ' The column names are the property names written out as literals. A renamed property
        ' needs its name changed here as well as in the dictionary constructor, Items and
        ' PropertyInformation.
        _margin = DataHelper.TryGetValueFromRow(row, "Margin", 0D)
        _salesLastYear = DataHelper.TryGetValueFromRow(row, "SalesLastYear", 0D)
        _marginLastYear = DataHelper.TryGetValueFromRow(row, "MarginLastYear", 0D)
        _salesMonthToDate = DataHelper.TryGetValueFromRow(row, "SalesMonthToDate", 0D)
        _marginMonthToDate = DataHelper.TryGetValueFromRow(row, "MarginMonthToDate", 0D)
        _salesMonthToDateLastYear = DataHelper.TryGetValueFromRow(row, "SalesMonthToDateLastYear", 0D)
        _marginMonthToDateLastYear = DataHelper.TryGetValueFromRow(row, "MarginMonthToDateLastYear", 0D)
        _salesYearToDate = DataHelper.TryGetValueFromRow(row, "SalesYearToDate", 0D)
        _marginYearToDate = DataHelper.TryGetValueFromRow(row, "MarginYearToDate", 0D)
        _salesYearToDateLastYear = DataHelper.TryGetValueFromRow(row, "SalesYearToDateLastYear", 0D)
        _marginYearToDateLastYear = DataHelper.TryGetValueFromRow(row, "MarginYearToDateLastYear", 0D)
        ' The _LikeTotal columns are read by their full suffixed names and get the same 0D
        ' fallback as the plain figures.
        _sales_LikeTotal = DataHelper.TryGetValueFromRow(row, "Sales_LikeTotal", 0D)
        _margin_LikeTotal = DataHelper.TryGetValueFromRow(row, "Margin_LikeTotal", 0D)
        _salesLastYear_LikeTotal = DataHelper.TryGetValueFromRow(row, "SalesLastYear_LikeTotal", 0D)
        _marginLastYear_LikeTotal = DataHelper.TryGetValueFromRow(row, "MarginLastYear_LikeTotal", 0D)
        _salesMonthToDate_LikeTotal = DataHelper.TryGetValueFromRow(row, "SalesMonthToDate_LikeTotal", 0D)
        _marginMonthToDate_LikeTotal = DataHelper.TryGetValueFromRow(row, "MarginMonthToDate_LikeTotal", 0D)
        _salesMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(row, "SalesMonthToDateLastYear_LikeTotal", 0D)
        _marginMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(row, "MarginMonthToDateLastYear_LikeTotal", 0D)
        _salesYearToDate_LikeTotal = DataHelper.TryGetValueFromRow(row, "SalesYearToDate_LikeTotal", 0D)
        _marginYearToDate_LikeTotal = DataHelper.TryGetValueFromRow(row, "MarginYearToDate_LikeTotal", 0D)
        _salesYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(row, "SalesYearToDateLastYear_LikeTotal", 0D)
        ' Like the positional constructor, this writes the fields only, so _items is still Nothing
        ' when the constructor ends.
        _marginYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(row, "MarginYearToDateLastYear_LikeTotal", 0D)
    End Sub

    ''' <summary>
    ''' Fills from a dictionary by key, with no change events. The keys are the same names Items
    ''' produces, so a dictionary taken from Items can rebuild an equal line. Text falls back to an
    ''' empty string here, not Nothing as in the row constructor.
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        ' The parameter is the non-generic IDictionary. The generic Dictionary(Of String, Object)
        ' returned by Items implements that interface, so an Items result can be passed straight
        ' in.
        _country = DataHelper.TryGetValueFromDictionary(dictionary, "Country", "")
        _state = DataHelper.TryGetValueFromDictionary(dictionary, "State", "")
        _area = DataHelper.TryGetValueFromDictionary(dictionary, "Area", "")
        _entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", "")
        _reportLevel = DataHelper.TryGetValueFromDictionary(dictionary, "ReportLevel", "")
        ' Round-trip example: a line with Sales = 1250.50 puts a boxed 1250.50 into Items under
        ' "Sales". Passing that dictionary here looks it up under the same key, with 0D as the
        ' fallback.
        _sales = DataHelper.TryGetValueFromDictionary(dictionary, "Sales", 0D)
        _margin = DataHelper.TryGetValueFromDictionary(dictionary, "Margin", 0D)
        _salesLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLastYear", 0D)
        _marginLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "MarginLastYear", 0D)
        _salesMonthToDate = DataHelper.TryGetValueFromDictionary(dictionary, "SalesMonthToDate", 0D)
        _marginMonthToDate = DataHelper.TryGetValueFromDictionary(dictionary, "MarginMonthToDate", 0D)
        _salesMonthToDateLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesMonthToDateLastYear", 0D)
        _marginMonthToDateLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "MarginMonthToDateLastYear", 0D)
        _salesYearToDate = DataHelper.TryGetValueFromDictionary(dictionary, "SalesYearToDate", 0D)
        _marginYearToDate = DataHelper.TryGetValueFromDictionary(dictionary, "MarginYearToDate", 0D)
        _salesYearToDateLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesYearToDateLastYear", 0D)
        _marginYearToDateLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "MarginYearToDateLastYear", 0D)
        ' The _LikeTotal keys use the same suffixed spelling as the Items keys and the row
        ' constructor's column names.
        _sales_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "Sales_LikeTotal", 0D)
        _margin_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "Margin_LikeTotal", 0D)
        _salesLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLastYear_LikeTotal", 0D)
        _marginLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "MarginLastYear_LikeTotal", 0D)
        _salesMonthToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "SalesMonthToDate_LikeTotal", 0D)
        _marginMonthToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "MarginMonthToDate_LikeTotal", 0D)
        _salesMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "SalesMonthToDateLastYear_LikeTotal", 0D)
        _marginMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "MarginMonthToDateLastYear_LikeTotal", 0D)
        _salesYearToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "SalesYearToDate_LikeTotal", 0D)
        _marginYearToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "MarginYearToDate_LikeTotal", 0D)
        _salesYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "SalesYearToDateLastYear_LikeTotal", 0D)
        ' The dictionary passed in is not kept, and _items is Nothing when this ends. Items later
        ' builds a dictionary of its own.
        _marginYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(dictionary, "MarginYearToDateLastYear_LikeTotal", 0D)
    End Sub

#End Region

#Region " Class Item Indexers "

    ''' <summary>
    ''' XmlIgnore keeps this derived view out of XML output, so serialized XML holds only the
    ''' properties themselves.
    ''' </summary>
    <XmlIgnore>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily on first read and kept until a setter changes a value. Each key is
            ' added once, so a duplicate name here would make Add throw on the first read.
            If _items Is Nothing Then
                ' A String-keyed Dictionary built without a comparer matches keys by ordinal,
                ' case-sensitive comparison. Items("Sales") finds its entry, but Items("sales")
                ' does not.
                _items = New Dictionary(Of String, Object)
                ' Text values go in as the references held in the fields, Nothing included,
                ' because the dictionary accepts Nothing as a value.
                _items.Add("Country", _country)
                _items.Add("State", _state)
                _items.Add("Area", _area)
                _items.Add("Entity", _entity)
                _items.Add("ReportLevel", _reportLevel)
                ' Each Decimal is boxed into the dictionary as a copy. Writing into the returned
                ' dictionary never changes this line's fields, and the next rebuild overwrites
                ' such edits.
                _items.Add("Sales", _sales)
                _items.Add("Margin", _margin)
                _items.Add("SalesLastYear", _salesLastYear)
                _items.Add("MarginLastYear", _marginLastYear)
                _items.Add("SalesMonthToDate", _salesMonthToDate)
                _items.Add("MarginMonthToDate", _marginMonthToDate)
                _items.Add("SalesMonthToDateLastYear", _salesMonthToDateLastYear)
                _items.Add("MarginMonthToDateLastYear", _marginMonthToDateLastYear)
                _items.Add("SalesYearToDate", _salesYearToDate)
                _items.Add("MarginYearToDate", _marginYearToDate)
                _items.Add("SalesYearToDateLastYear", _salesYearToDateLastYear)
                _items.Add("MarginYearToDateLastYear", _marginYearToDateLastYear)
                ' The _LikeTotal entries follow the twelve plain figures in the same order,
                ' matching the field order and PropertyInformation.
                _items.Add("Sales_LikeTotal", _sales_LikeTotal)
                _items.Add("Margin_LikeTotal", _margin_LikeTotal)
                _items.Add("SalesLastYear_LikeTotal", _salesLastYear_LikeTotal)
                _items.Add("MarginLastYear_LikeTotal", _marginLastYear_LikeTotal)
                _items.Add("SalesMonthToDate_LikeTotal", _salesMonthToDate_LikeTotal)
                _items.Add("MarginMonthToDate_LikeTotal", _marginMonthToDate_LikeTotal)
                _items.Add("SalesMonthToDateLastYear_LikeTotal", _salesMonthToDateLastYear_LikeTotal)
                _items.Add("MarginMonthToDateLastYear_LikeTotal", _marginMonthToDateLastYear_LikeTotal)
                _items.Add("SalesYearToDate_LikeTotal", _salesYearToDate_LikeTotal)
                _items.Add("MarginYearToDate_LikeTotal", _marginYearToDate_LikeTotal)
                _items.Add("SalesYearToDateLastYear_LikeTotal", _salesYearToDateLastYear_LikeTotal)
                ' With this line the snapshot holds 29 entries: five text and 24 figures, one for
                ' each property that PropertyInformation lists.
                _items.Add("MarginYearToDateLastYear_LikeTotal", _marginYearToDateLastYear_LikeTotal)
            End If
            ' Every read returns the same dictionary object until a setter clears it, so all
            ' callers share it. A key that one caller adds or removes is seen by the others until
            ' the next rebuild.
            Return _items
        End Get
    End Property

#End Region

#Region " Barebone Constructor "
    ''' <summary>
    ''' Backing store for Empty, created on first use and then reused.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As AvailableMarginReportLine
    ''' <summary>
    ''' Always returns the same shared instance. Any change made through it is seen by every later
    ''' caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As AvailableMarginReportLine
        Get
            ' The instance is created and filled only on the first read. Later reads return it as
            ' it currently stands.
            If _empty Is Nothing Then
                ' The instance comes from the default constructor and is filled through the public
                ' setters rather than the fields. Each setter's change test therefore runs for it.
                Dim emptyInstance As New AvailableMarginReportLine()

                With emptyInstance
                    ' The text setters go from Nothing to String.Empty here, so these raise change
                    ' events, though no listener can be attached yet. Empty therefore has blank
                    ' text rather than Nothing, unlike a default-constructed line.
                    .Country = String.Empty
                    ' Each text setter call here clears _items and raises its own event, so five
                    ' events are raised while the instance is built.
                    .State = String.Empty
                    .Area = String.Empty
                    .Entity = String.Empty
                    .ReportLevel = String.Empty
                    ' The figures are already 0, so these Decimal assignments match the current
                    ' value and raise no event.
                    .Sales = 0
                    ' These Integer literals widen to Decimal 0, which equals the starting value
                    ' of each field, so no field changes.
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
                ' _empty is set only after every property has been assigned, and the instance's
                ' _items is still Nothing. Its first Items read therefore builds a snapshot of
                ' blank text and zero figures.
                _empty = emptyInstance
            End If
            ' Later reads return this same stored object. Comparing a line to Empty by reference
            ' only tells whether it is that shared object, not whether its values are blank.
            Return _empty
        End Get
    End Property

#End Region

#Region " IPropertyInformation Implementation "

    ''' <summary>
    ''' Lists the properties in the same order as the fields and Items. A new list is built on every
    ''' call, so callers may change it freely.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A fresh collection is created on every call, so all 29 reflection lookups below run
        ' again each time.
        Dim propertyInfoCol As PropertyInfoCollection = New PropertyInfoCollection()
        ' GetType names this class itself. The lookups therefore see this class's properties even
        ' when the call is made through a derived type, and properties added only by a derived
        ' class are never listed.
        Dim t As Type = GetType(AvailableMarginReportLine)
        ' Type.GetProperty returns Nothing for a name with no matching public property. A renamed
        ' property whose string here is not updated adds a Nothing entry instead of failing.
        propertyInfoCol.Add(t.GetProperty("Country"))
        propertyInfoCol.Add(t.GetProperty("State"))
        propertyInfoCol.Add(t.GetProperty("Area"))
        propertyInfoCol.Add(t.GetProperty("Entity"))
        propertyInfoCol.Add(t.GetProperty("ReportLevel"))
        ' GetProperty with only a name searches public instance and Shared properties and matches
        ' the name case-sensitively. Each string here must therefore match its declaration
        ' exactly.
        propertyInfoCol.Add(t.GetProperty("Sales"))
        propertyInfoCol.Add(t.GetProperty("Margin"))
        propertyInfoCol.Add(t.GetProperty("SalesLastYear"))
        propertyInfoCol.Add(t.GetProperty("MarginLastYear"))
        propertyInfoCol.Add(t.GetProperty("SalesMonthToDate"))
        propertyInfoCol.Add(t.GetProperty("MarginMonthToDate"))
        propertyInfoCol.Add(t.GetProperty("SalesMonthToDateLastYear"))
        propertyInfoCol.Add(t.GetProperty("MarginMonthToDateLastYear"))
        propertyInfoCol.Add(t.GetProperty("SalesYearToDate"))
        propertyInfoCol.Add(t.GetProperty("MarginYearToDate"))
        propertyInfoCol.Add(t.GetProperty("SalesYearToDateLastYear"))
        propertyInfoCol.Add(t.GetProperty("MarginYearToDateLastYear"))
        ' The _LikeTotal entries start here and follow the same period order as the plain figures
        ' above them.
        propertyInfoCol.Add(t.GetProperty("Sales_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("Margin_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("SalesLastYear_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("MarginLastYear_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("SalesMonthToDate_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("MarginMonthToDate_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("SalesMonthToDateLastYear_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("MarginMonthToDateLastYear_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("SalesYearToDate_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("MarginYearToDate_LikeTotal"))
        propertyInfoCol.Add(t.GetProperty("SalesYearToDateLastYear_LikeTotal"))
        ' This is the last entry, so the collection holds 29 entries in field order, matching the
        ' keys of Items.
        propertyInfoCol.Add(t.GetProperty("MarginYearToDateLastYear_LikeTotal"))
        Return propertyInfoCol
    End Function

    ''' <summary>
    ''' Reader columns map to the same property set, so this returns exactly the PropertyInformation
    ''' list.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Each call gets its own new collection from PropertyInformation, so changes made to one
        ' result never show up in another.
        Return PropertyInformation()
    End Function

#End Region

End Class
End Namespace
