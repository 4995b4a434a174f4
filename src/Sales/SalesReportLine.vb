' Holds one line of a sales report as five string fields and thirty Decimal measures, each measure
' paired with a _LikeTotal twin, and exposes them as thirty-five change-checked properties. A line
' is built empty, from thirty-five positional arguments, from a DataRow, or from a dictionary read
' with the same keys that Items writes, so Items output can be passed back into the dictionary
' constructor. Every setter stores a value only when it differs from the current one, then
' discards the cached Items dictionary and calls OnPropertyChanged with the property's name. Items
' rebuilds itself lazily from the fields on the next read. Empty and PropertyInformation cover the
' same thirty-five members in the same order as the fields.
Imports System.Reflection
Imports System.Data
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

Namespace Sales
    ''' <summary>
    ''' With Serializable, binary serialization writes every instance field, including the cached
    ''' _items dictionary when it has been built. The shared _empty field is not written, because
    ''' static fields are never part of an instance's serialized state.
    ''' </summary>
    <Serializable()> _
    Public Class SalesReportLine
        Inherits EntityBase

#Region "class variables"
        ''' <summary>
        ''' DebuggerBrowsable Never hides these backing fields in debugger variable windows, so a
        ''' line is inspected through its properties instead. The five string fields can hold
        ''' Nothing (default and DataRow constructors) or String.Empty (dictionary constructor and
        ''' Empty), and the setters treat these two as different values.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _country As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _state As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _area As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportLevel As String
        ''' <summary>
        ''' The thirty Decimal fields form three blocks of ten, for the period, month to date and
        ''' year to date. Inside each block every measure sits next to its _LikeTotal twin. The
        ''' class never reads one field to compute another, so each value is exactly what a
        ''' constructor or setter supplied.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budget As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budget_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYear As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYear_LikeTotal As Decimal = 0
        ''' <summary>
        ''' BudgetVar and the other Var fields are stored, not calculated. Setting Sales or Budget
        ''' leaves BudgetVar unchanged, so a caller that changes a base measure must set the
        ''' matching Var field itself if the two are to agree.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetVar As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetVar_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearVar As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesLastYearVar_LikeTotal As Decimal = 0
        ''' <summary>
        ''' The month-to-date block repeats the layout of the first ten measures. The sales and
        ''' budget names are spelled "MonthtoDate" with a lowercase t, while the last-year and Var
        ''' names use "MonthToDate". Each spelling is carried unchanged into the property, the event
        ''' string, the Items key and the row and dictionary keys.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMonthtoDate As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMonthtoDate_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetMonthtoDate As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetMonthtoDate_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMonthToDateLastYear As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMonthToDateLastYear_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetMonthToDateVar As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetMonthToDateVar_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMonthToDateLastYearVar As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMonthToDateLastYearVar_LikeTotal As Decimal = 0
        ''' <summary>
        ''' The year-to-date block keeps the same ten-field layout. Here "ToDate" has one spelling
        ''' throughout.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesYearToDate As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesYearToDate_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetYearToDate As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetYearToDate_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesYearToDateLastYear As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesYearToDateLastYear_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetYearToDateVar As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _budgetYearToDateVar_LikeTotal As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesYearToDateLastYearVar As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesYearToDateLastYearVar_LikeTotal As Decimal = 0
        ''' <summary>
        ''' Backing store for the shared Empty property. It stays Nothing until Empty is first read,
        ''' and after that it holds the one instance every caller receives.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SalesReportLine
        ''' <summary>
        ''' Cache behind Items. Nothing means the dictionary has not been built since the last
        ''' change. Every setter that changes a value resets it to Nothing, and the next read of
        ''' Items fills it again from the current fields.
        ''' </summary>
        Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region "default constructor"
        ''' <summary>
        ''' Leaves every string field Nothing and every Decimal field 0. No setter runs, so
        ''' OnPropertyChanged is not called and _items stays Nothing until Items is first read.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region "full constructor"
        ''' <summary>
        ''' Arguments are positional and in field order. Because all thirty measures are Decimal,
        ''' swapping two of them still compiles. For example, passing budget where sales belongs
        ''' silently stores the budget figure in Sales, so call sites must follow this exact order.
        ''' </summary>
        Public Sub New(ByVal country As String, ByVal state As String, ByVal area As String, ByVal entity As String, ByVal reportLevel As String, ByVal sales As Decimal, ByVal sales_LikeTotal As Decimal, ByVal budget As Decimal, ByVal budget_LikeTotal As Decimal, ByVal salesLastYear As Decimal, ByVal salesLastYear_LikeTotal As Decimal, ByVal budgetVar As Decimal, ByVal budgetVar_LikeTotal As Decimal, ByVal salesLastYearVar As Decimal, ByVal salesLastYearVar_LikeTotal As Decimal, ByVal salesMonthtoDate As Decimal, ByVal salesMonthtoDate_LikeTotal As Decimal, ByVal budgetMonthtoDate As Decimal, ByVal budgetMonthtoDate_LikeTotal As Decimal, ByVal salesMonthToDateLastYear As Decimal, ByVal salesMonthToDateLastYear_LikeTotal As Decimal, ByVal budgetMonthToDateVar As Decimal, ByVal budgetMonthToDateVar_LikeTotal As Decimal, ByVal salesMonthToDateLastYearVar As Decimal, ByVal salesMonthToDateLastYearVar_LikeTotal As Decimal, ByVal salesYearToDate As Decimal, ByVal salesYearToDate_LikeTotal As Decimal, ByVal budgetYearToDate As Decimal, ByVal budgetYearToDate_LikeTotal As Decimal, ByVal salesYearToDateLastYear As Decimal, ByVal salesYearToDateLastYear_LikeTotal As Decimal, ByVal budgetYearToDateVar As Decimal, ByVal budgetYearToDateVar_LikeTotal As Decimal, ByVal salesYearToDateLastYearVar As Decimal, ByVal salesYearToDateLastYearVar_LikeTotal As Decimal)
            MyBase.New()
            ' Fields are assigned directly rather than through the properties. That skips the
            ' change check and OnPropertyChanged, and it needs no reset of _items because the
            ' cache is still Nothing in a new object.
            Me._country = country
            Me._state = state
            Me._area = area
            Me._entity = entity
            Me._reportLevel = reportLevel
            Me._sales = sales
            Me._sales_LikeTotal = sales_LikeTotal
            Me._budget = budget
            Me._budget_LikeTotal = budget_LikeTotal
            Me._salesLastYear = salesLastYear
            Me._salesLastYear_LikeTotal = salesLastYear_LikeTotal
            Me._budgetVar = budgetVar
            Me._budgetVar_LikeTotal = budgetVar_LikeTotal
            Me._salesLastYearVar = salesLastYearVar
            Me._salesLastYearVar_LikeTotal = salesLastYearVar_LikeTotal
            Me._salesMonthtoDate = salesMonthtoDate
            Me._salesMonthtoDate_LikeTotal = salesMonthtoDate_LikeTotal
            Me._budgetMonthtoDate = budgetMonthtoDate
            Me._budgetMonthtoDate_LikeTotal = budgetMonthtoDate_LikeTotal
            Me._salesMonthToDateLastYear = salesMonthToDateLastYear
            Me._salesMonthToDateLastYear_LikeTotal = salesMonthToDateLastYear_LikeTotal
            Me._budgetMonthToDateVar = budgetMonthToDateVar
            Me._budgetMonthToDateVar_LikeTotal = budgetMonthToDateVar_LikeTotal
            Me._salesMonthToDateLastYearVar = salesMonthToDateLastYearVar
            Me._salesMonthToDateLastYearVar_LikeTotal = salesMonthToDateLastYearVar_LikeTotal
            Me._salesYearToDate = salesYearToDate
            Me._salesYearToDate_LikeTotal = salesYearToDate_LikeTotal
            Me._budgetYearToDate = budgetYearToDate
            Me._budgetYearToDate_LikeTotal = budgetYearToDate_LikeTotal
            Me._salesYearToDateLastYear = salesYearToDateLastYear
            Me._salesYearToDateLastYear_LikeTotal = salesYearToDateLastYear_LikeTotal
            Me._budgetYearToDateVar = budgetYearToDateVar
            Me._budgetYearToDateVar_LikeTotal = budgetYearToDateVar_LikeTotal
            Me._salesYearToDateLastYearVar = salesYearToDateLastYearVar
            Me._salesYearToDateLastYearVar_LikeTotal = salesYearToDateLastYearVar_LikeTotal
        End Sub
#End Region

#Region "data row constructor"
        ''' <summary>
        ''' Each field is read from the row by a name that matches the property name letter for
        ''' letter. The third argument is the fallback handed to DataHelper: Nothing for strings and
        ''' 0 for Decimals. Since the names match the Items keys, a line read from a row and then
        ''' turned into Items keeps the same key set.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            MyBase.New()
            ' Strings fall back to Nothing here but to String.Empty in the dictionary constructor.
            ' A line built from a row with no usable Country and one built from a dictionary
            ' without Country therefore differ, and assigning String.Empty to the first one's
            ' Country counts as a change.
            Me._country = DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
            Me._state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
            Me._area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
            Me._entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
            Me._reportLevel = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
            ' A Decimal fallback of 0 makes a missing or unreadable measure look the same as a
            ' true zero. Later code cannot tell the two apart from the value alone.
            Me._sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", 0)
            Me._sales_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales_LikeTotal", 0)
            Me._budget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Budget", 0)
            Me._budget_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Budget_LikeTotal", 0)
            Me._salesLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesLastYear", 0)
            Me._salesLastYear_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesLastYear_LikeTotal", 0)
            Me._budgetVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetVar", 0)
            Me._budgetVar_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetVar_LikeTotal", 0)
            Me._salesLastYearVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesLastYearVar", 0)
            Me._salesLastYearVar_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesLastYearVar_LikeTotal", 0)
            ' The lowercase t in "SalesMonthtoDate" must match the source column as given here.
            ' Changing the column name in the query, or this string, on only one side drops the
            ' value to the 0 fallback without any error.
            Me._salesMonthtoDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthtoDate", 0)
            Me._salesMonthtoDate_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthtoDate_LikeTotal", 0)
            Me._budgetMonthtoDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetMonthtoDate", 0)
            Me._budgetMonthtoDate_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetMonthtoDate_LikeTotal", 0)
            Me._salesMonthToDateLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDateLastYear", 0)
            Me._salesMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDateLastYear_LikeTotal", 0)
            Me._budgetMonthToDateVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetMonthToDateVar", 0)
            Me._budgetMonthToDateVar_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetMonthToDateVar_LikeTotal", 0)
            Me._salesMonthToDateLastYearVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDateLastYearVar", 0)
            Me._salesMonthToDateLastYearVar_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDateLastYearVar_LikeTotal", 0)
            Me._salesYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDate", 0)
            Me._salesYearToDate_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDate_LikeTotal", 0)
            Me._budgetYearToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetYearToDate", 0)
            Me._budgetYearToDate_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetYearToDate_LikeTotal", 0)
            Me._salesYearToDateLastYear = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDateLastYear", 0)
            Me._salesYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDateLastYear_LikeTotal", 0)
            Me._budgetYearToDateVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetYearToDateVar", 0)
            Me._budgetYearToDateVar_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "BudgetYearToDateVar_LikeTotal", 0)
            Me._salesYearToDateLastYearVar = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDateLastYearVar", 0)
            Me._salesYearToDateLastYearVar_LikeTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDateLastYearVar_LikeTotal", 0)
        End Sub
#End Region

#Region "dictionary (ala viewstate) constructor"
        ''' <summary>
        ''' Reads the same thirty-five keys that Items writes, so New SalesReportLine(line.Items)
        ''' can rebuild a line from its own dictionary. Dictionary(Of String, Object) implements
        ''' IDictionary and is accepted here. As in the other constructors, fields are set directly,
        ''' so no change notifications are made.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            ' String.Empty is the fallback here, unlike Nothing in the DataRow constructor, so a
            ' dictionary without a "Country" entry yields an empty string rather than Nothing.
            Me._country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
            Me._state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
            Me._area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
            Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            Me._reportLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
            ' The Decimal fallback is 0, as in the DataRow constructor. A key that is missing, or
            ' that the helper cannot read as Decimal, produces the same value as a stored zero.
            Me._sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", 0)
            Me._sales_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_LikeTotal", 0)
            Me._budget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Budget", 0)
            Me._budget_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Budget_LikeTotal", 0)
            Me._salesLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLastYear", 0)
            Me._salesLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLastYear_LikeTotal", 0)
            Me._budgetVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetVar", 0)
            Me._budgetVar_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetVar_LikeTotal", 0)
            Me._salesLastYearVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLastYearVar", 0)
            Me._salesLastYearVar_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesLastYearVar_LikeTotal", 0)
            ' The key keeps the lowercase-t spelling used by Items, so a dictionary produced by
            ' Items matches it. A hand-built dictionary that uses "SalesMonthToDate" would miss
            ' this entry.
            Me._salesMonthtoDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthtoDate", 0)
            Me._salesMonthtoDate_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthtoDate_LikeTotal", 0)
            Me._budgetMonthtoDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetMonthtoDate", 0)
            Me._budgetMonthtoDate_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetMonthtoDate_LikeTotal", 0)
            Me._salesMonthToDateLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDateLastYear", 0)
            Me._salesMonthToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDateLastYear_LikeTotal", 0)
            Me._budgetMonthToDateVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetMonthToDateVar", 0)
            Me._budgetMonthToDateVar_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetMonthToDateVar_LikeTotal", 0)
            Me._salesMonthToDateLastYearVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDateLastYearVar", 0)
            Me._salesMonthToDateLastYearVar_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDateLastYearVar_LikeTotal", 0)
            Me._salesYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDate", 0)
            Me._salesYearToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDate_LikeTotal", 0)
            Me._budgetYearToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetYearToDate", 0)
            Me._budgetYearToDate_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetYearToDate_LikeTotal", 0)
            Me._salesYearToDateLastYear = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDateLastYear", 0)
            Me._salesYearToDateLastYear_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDateLastYear_LikeTotal", 0)
            Me._budgetYearToDateVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetYearToDateVar", 0)
            Me._budgetYearToDateVar_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BudgetYearToDateVar_LikeTotal", 0)
            Me._salesYearToDateLastYearVar = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDateLastYearVar", 0)
            Me._salesYearToDateLastYearVar_LikeTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDateLastYearVar_LikeTotal", 0)
        End Sub
#End Region

#Region "accessors"
        ''' <summary>
        ''' Overridable, so a subclass may replace the getter or setter. A replacement setter that
        ''' skips the reset of _items would leave Items showing the old value.
        ''' </summary>
        Public Overridable Property Country() As String
            Get
                Return Me._country
            End Get
            Set(ByVal value As String)
                ' VB evaluates AndAlso before OrElse, so this reads as three tests. The first is
                ' old Nothing and new set. The second is both set and not equal. The third is new
                ' Nothing and old set. The first test short-circuits when the old value is
                ' Nothing, so Equals is never called on Nothing. Nothing to Nothing passes no test
                ' and changes nothing.
                If Me._country Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._country.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._country Is Nothing) Then
                    Me._country = value
                    ' The event name is a string and must match the property name exactly;
                    ' renaming the property does not update it.
                    ' Clearing the cache keeps Items in step with the fields. Without it, Items
                    ' would go on showing the old value.
                    Me._items = Nothing
                    Me.OnPropertyChanged("Country")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same change-checked pattern as Country. String.Equals compares ordinally and
        ''' case-sensitively, so replacing "ca" with "CA" counts as a change and triggers a
        ''' notification.
        ''' </summary>
        Public Overridable Property State() As String
            Get
                Return Me._state
            End Get
            Set(ByVal value As String)
                ' Nothing and String.Empty are treated as different values. Old "" with new
                ' Nothing passes the third test, and old Nothing with new "" passes the first, so
                ' either assignment stores the value and notifies.
                If Me._state Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._state.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._state Is Nothing) Then
                    Me._state = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("State")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same pattern as Country. Assigning the value the field already holds is a no-op, so
        ''' repeated assignments during data binding do not notify again.
        ''' </summary>
        Public Overridable Property Area() As String
            Get
                Return Me._area
            End Get
            Set(ByVal value As String)
                If Me._area Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._area.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._area Is Nothing) Then
                    Me._area = value
                    ' The cache is cleared before OnPropertyChanged runs, so a handler that reads
                    ' Items during the notification gets a dictionary rebuilt with the new Area.
                    Me._items = Nothing
                    Me.OnPropertyChanged("Area")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same string pattern as Country. Entity is stored as given, with no trimming or case
        ''' folding.
        ''' </summary>
        Public Overridable Property Entity() As String
            Get
                Return Me._entity
            End Get
            Set(ByVal value As String)
                If Me._entity Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._entity.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._entity Is Nothing) Then
                    Me._entity = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Entity")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same string pattern. ReportLevel is just another stored string; nothing in the class
        ''' branches on its value.
        ''' </summary>
        Public Overridable Property ReportLevel() As String
            Get
                Return Me._reportLevel
            End Get
            Set(ByVal value As String)
                ' With old "Total" and new "total", the second test runs Equals, which returns
                ' False for the different case, so the new value is stored and notified.
                If Me._reportLevel Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not Me._reportLevel.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._reportLevel Is Nothing) Then
                    Me._reportLevel = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ReportLevel")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Decimal properties use the same setter shape as the strings, but the Nothing branches
        ''' cannot fire, as explained in the setter below. In VB, assigning Nothing to a Decimal
        ''' gives 0, so Sales = Nothing stores 0 and notifies only if Sales was not already 0.
        ''' </summary>
        Public Overridable Property Sales() As Decimal
            Get
                Return Me._sales
            End Get
            Set(ByVal value As Decimal)
                ' CObj boxes the Decimal, and a boxed value is never Nothing, so the first and
                ' third tests are always False. The condition reduces to Not _sales.Equals(value),
                ' which compares by numeric value.
                If CObj(Me._sales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._sales) Is Nothing) Then
                    ' Decimal.Equals ignores scale, so 1.0 and 1.00 count as equal. With the field
                    ' at 1.0, assigning 1.00 stores nothing and keeps the old scale, which can
                    ' show up when the value is formatted.
                    Me._sales = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Sales")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Independent of Sales: setting either one never touches the other, and each has its own
        ''' notification name.
        ''' </summary>
        Public Overridable Property Sales_LikeTotal() As Decimal
            Get
                Return Me._sales_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                ' With old 0 and new 0, Equals is True and nothing happens. With old 0 and new
                ' 12.5, Equals is False, so 12.5 is stored, the cache is dropped and
                ' "Sales_LikeTotal" is notified.
                If CObj(Me._sales_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._sales_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._sales_LikeTotal) Is Nothing) Then
                    Me._sales_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Sales_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same Decimal pattern. Changing Budget does not recompute BudgetVar or any other field.
        ''' </summary>
        Public Overridable Property Budget() As Decimal
            Get
                Return Me._budget
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budget) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budget) Is Nothing) Then
                    Me._budget = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Budget")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Budget's _LikeTotal twin, stored and notified on its own.
        ''' </summary>
        Public Overridable Property Budget_LikeTotal() As Decimal
            Get
                Return Me._budget_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budget_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budget_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budget_LikeTotal) Is Nothing) Then
                    Me._budget_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("Budget_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same Decimal pattern. The prior-year figure is a plain stored value, not looked up from
        ''' any other line.
        ''' </summary>
        Public Overridable Property SalesLastYear() As Decimal
            Get
                Return Me._salesLastYear
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesLastYear) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesLastYear) Is Nothing) Then
                    Me._salesLastYear = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesLastYear")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of SalesLastYear, with the same change check and its own notification name.
        ''' </summary>
        Public Overridable Property SalesLastYear_LikeTotal() As Decimal
            Get
                Return Me._salesLastYear_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesLastYear_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesLastYear_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesLastYear_LikeTotal) Is Nothing) Then
                    Me._salesLastYear_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesLastYear_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stored as supplied. If Sales or Budget change later, this value keeps whatever was last
        ''' assigned.
        ''' </summary>
        Public Overridable Property BudgetVar() As Decimal
            Get
                Return Me._budgetVar
            End Get
            Set(ByVal value As Decimal)
                ' Negative values pass through unchanged. The change check compares by numeric
                ' value only, so -0.0 and 0 count as equal and assigning one over the other is
                ' ignored.
                If CObj(Me._budgetVar) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetVar) Is Nothing) Then
                    Me._budgetVar = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetVar")
                End If
            End Set
        End Property
        Public Overridable Property BudgetVar_LikeTotal() As Decimal
            Get
                Return Me._budgetVar_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budgetVar_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetVar_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetVar_LikeTotal) Is Nothing) Then
                    Me._budgetVar_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetVar_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stored as supplied, like BudgetVar. Nothing ties it to Sales or SalesLastYear.
        ''' </summary>
        Public Overridable Property SalesLastYearVar() As Decimal
            Get
                Return Me._salesLastYearVar
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesLastYearVar) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesLastYearVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesLastYearVar) Is Nothing) Then
                    Me._salesLastYearVar = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesLastYearVar")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of SalesLastYearVar, stored and notified on its own.
        ''' </summary>
        Public Overridable Property SalesLastYearVar_LikeTotal() As Decimal
            Get
                Return Me._salesLastYearVar_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesLastYearVar_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesLastYearVar_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesLastYearVar_LikeTotal) Is Nothing) Then
                    Me._salesLastYearVar_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesLastYearVar_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' The property name keeps the lowercase-t spelling. Bindings, reflection lookups and Items
        ''' keys must use "SalesMonthtoDate", not "SalesMonthToDate".
        ''' </summary>
        Public Overridable Property SalesMonthtoDate() As Decimal
            Get
                Return Me._salesMonthtoDate
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesMonthtoDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesMonthtoDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesMonthtoDate) Is Nothing) Then
                    Me._salesMonthtoDate = value
                    Me._items = Nothing
                    ' The notification name uses the same lowercase-t spelling, so listeners
                    ' comparing against "SalesMonthToDate" would never match it.
                    Me.OnPropertyChanged("SalesMonthtoDate")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of SalesMonthtoDate, carrying the same lowercase-t spelling in every string that
        ''' names it.
        ''' </summary>
        Public Overridable Property SalesMonthtoDate_LikeTotal() As Decimal
            Get
                Return Me._salesMonthtoDate_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesMonthtoDate_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesMonthtoDate_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesMonthtoDate_LikeTotal) Is Nothing) Then
                    Me._salesMonthtoDate_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesMonthtoDate_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same pattern. The spelling again has a lowercase t, matching its field, Items key, row
        ''' column and dictionary key.
        ''' </summary>
        Public Overridable Property BudgetMonthtoDate() As Decimal
            Get
                Return Me._budgetMonthtoDate
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budgetMonthtoDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetMonthtoDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetMonthtoDate) Is Nothing) Then
                    Me._budgetMonthtoDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetMonthtoDate")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of BudgetMonthtoDate. Its strings keep the lowercase-t spelling.
        ''' </summary>
        Public Overridable Property BudgetMonthtoDate_LikeTotal() As Decimal
            Get
                Return Me._budgetMonthtoDate_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budgetMonthtoDate_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetMonthtoDate_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetMonthtoDate_LikeTotal) Is Nothing) Then
                    Me._budgetMonthtoDate_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetMonthtoDate_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' From here on the month-to-date names use a capital T ("MonthToDate") in the property,
        ''' the notification and the keys.
        ''' </summary>
        Public Overridable Property SalesMonthToDateLastYear() As Decimal
            Get
                Return Me._salesMonthToDateLastYear
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesMonthToDateLastYear) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesMonthToDateLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesMonthToDateLastYear) Is Nothing) Then
                    Me._salesMonthToDateLastYear = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesMonthToDateLastYear")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of SalesMonthToDateLastYear, with a capital T.
        ''' </summary>
        Public Overridable Property SalesMonthToDateLastYear_LikeTotal() As Decimal
            Get
                Return Me._salesMonthToDateLastYear_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesMonthToDateLastYear_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesMonthToDateLastYear_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesMonthToDateLastYear_LikeTotal) Is Nothing) Then
                    Me._salesMonthToDateLastYear_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesMonthToDateLastYear_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' A stored value, not computed from the month-to-date sales or budget.
        ''' </summary>
        Public Overridable Property BudgetMonthToDateVar() As Decimal
            Get
                Return Me._budgetMonthToDateVar
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budgetMonthToDateVar) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetMonthToDateVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetMonthToDateVar) Is Nothing) Then
                    Me._budgetMonthToDateVar = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetMonthToDateVar")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of BudgetMonthToDateVar, same pattern.
        ''' </summary>
        Public Overridable Property BudgetMonthToDateVar_LikeTotal() As Decimal
            Get
                Return Me._budgetMonthToDateVar_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budgetMonthToDateVar_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetMonthToDateVar_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetMonthToDateVar_LikeTotal) Is Nothing) Then
                    Me._budgetMonthToDateVar_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetMonthToDateVar_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stored as supplied, like the other Var measures.
        ''' </summary>
        Public Overridable Property SalesMonthToDateLastYearVar() As Decimal
            Get
                Return Me._salesMonthToDateLastYearVar
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesMonthToDateLastYearVar) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesMonthToDateLastYearVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesMonthToDateLastYearVar) Is Nothing) Then
                    Me._salesMonthToDateLastYearVar = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesMonthToDateLastYearVar")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of SalesMonthToDateLastYearVar, same pattern.
        ''' </summary>
        Public Overridable Property SalesMonthToDateLastYearVar_LikeTotal() As Decimal
            Get
                Return Me._salesMonthToDateLastYearVar_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesMonthToDateLastYearVar_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesMonthToDateLastYearVar_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesMonthToDateLastYearVar_LikeTotal) Is Nothing) Then
                    Me._salesMonthToDateLastYearVar_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesMonthToDateLastYearVar_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' The year-to-date properties repeat the month-to-date pattern with one spelling
        ''' throughout.
        ''' </summary>
        Public Overridable Property SalesYearToDate() As Decimal
            Get
                Return Me._salesYearToDate
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesYearToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesYearToDate) Is Nothing) Then
                    Me._salesYearToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesYearToDate")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of SalesYearToDate, stored and notified on its own.
        ''' </summary>
        Public Overridable Property SalesYearToDate_LikeTotal() As Decimal
            Get
                Return Me._salesYearToDate_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesYearToDate_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesYearToDate_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesYearToDate_LikeTotal) Is Nothing) Then
                    Me._salesYearToDate_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesYearToDate_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same Decimal pattern. Not derived from BudgetMonthtoDate or Budget.
        ''' </summary>
        Public Overridable Property BudgetYearToDate() As Decimal
            Get
                Return Me._budgetYearToDate
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budgetYearToDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetYearToDate) Is Nothing) Then
                    Me._budgetYearToDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetYearToDate")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of BudgetYearToDate, same pattern.
        ''' </summary>
        Public Overridable Property BudgetYearToDate_LikeTotal() As Decimal
            Get
                Return Me._budgetYearToDate_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budgetYearToDate_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetYearToDate_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetYearToDate_LikeTotal) Is Nothing) Then
                    Me._budgetYearToDate_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetYearToDate_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Same Decimal pattern, stored as supplied.
        ''' </summary>
        Public Overridable Property SalesYearToDateLastYear() As Decimal
            Get
                Return Me._salesYearToDateLastYear
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesYearToDateLastYear) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesYearToDateLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesYearToDateLastYear) Is Nothing) Then
                    Me._salesYearToDateLastYear = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesYearToDateLastYear")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of SalesYearToDateLastYear, same pattern.
        ''' </summary>
        Public Overridable Property SalesYearToDateLastYear_LikeTotal() As Decimal
            Get
                Return Me._salesYearToDateLastYear_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesYearToDateLastYear_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesYearToDateLastYear_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesYearToDateLastYear_LikeTotal) Is Nothing) Then
                    Me._salesYearToDateLastYear_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesYearToDateLastYear_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stored as supplied. Changing SalesYearToDate or BudgetYearToDate does not update it.
        ''' </summary>
        Public Overridable Property BudgetYearToDateVar() As Decimal
            Get
                Return Me._budgetYearToDateVar
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budgetYearToDateVar) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetYearToDateVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetYearToDateVar) Is Nothing) Then
                    Me._budgetYearToDateVar = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetYearToDateVar")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Twin of BudgetYearToDateVar, same pattern.
        ''' </summary>
        Public Overridable Property BudgetYearToDateVar_LikeTotal() As Decimal
            Get
                Return Me._budgetYearToDateVar_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._budgetYearToDateVar_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._budgetYearToDateVar_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._budgetYearToDateVar_LikeTotal) Is Nothing) Then
                    Me._budgetYearToDateVar_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("BudgetYearToDateVar_LikeTotal")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stored as supplied, like the other Var measures.
        ''' </summary>
        Public Overridable Property SalesYearToDateLastYearVar() As Decimal
            Get
                Return Me._salesYearToDateLastYearVar
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesYearToDateLastYearVar) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesYearToDateLastYearVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesYearToDateLastYearVar) Is Nothing) Then
                    Me._salesYearToDateLastYearVar = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesYearToDateLastYearVar")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Last of the thirty measures. Any new measure must be added here, in all three
        ''' constructors, in Items, in Empty and in PropertyInformation to keep them in step.
        ''' </summary>
        Public Overridable Property SalesYearToDateLastYearVar_LikeTotal() As Decimal
            Get
                Return Me._salesYearToDateLastYearVar_LikeTotal
            End Get
            Set(ByVal value As Decimal)
                If CObj(Me._salesYearToDateLastYearVar_LikeTotal) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not Me._salesYearToDateLastYearVar_LikeTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._salesYearToDateLastYearVar_LikeTotal) Is Nothing) Then
                    Me._salesYearToDateLastYearVar_LikeTotal = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesYearToDateLastYearVar_LikeTotal")
                End If
            End Set
        End Property
#End Region

#Region "dictionary (ala viewstate)"
        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML serialization, so XML output holds
        ''' only the thirty-five real properties and no copy of the same data under different keys.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
            Get
                ' Built only when no cache exists, which is after construction or after any setter
                ' that changed a value. Repeated reads without a change in between return the same
                ' dictionary instance.
                If Me._items Is Nothing Then
                    ' Each rebuild creates a new dictionary rather than clearing the old one. A
                    ' reference taken before a change keeps the old values, while Items returns
                    ' the fresh dictionary.
                    Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
                    ' String fields are added as they stand, so a Nothing field becomes a Nothing
                    ' value under its key; Dictionary allows null values. The default key comparer
                    ' is case-sensitive, so a lookup for "country" finds nothing.
                    Me._items.Add("Country", Me._country)
                    Me._items.Add("State", Me._state)
                    Me._items.Add("Area", Me._area)
                    Me._items.Add("Entity", Me._entity)
                    Me._items.Add("ReportLevel", Me._reportLevel)
                    ' Each Decimal is boxed at build time. The dictionary holds a snapshot, and
                    ' writing to a dictionary entry does not change the field behind it.
                    Me._items.Add("Sales", Me._sales)
                    Me._items.Add("Sales_LikeTotal", Me._sales_LikeTotal)
                    Me._items.Add("Budget", Me._budget)
                    Me._items.Add("Budget_LikeTotal", Me._budget_LikeTotal)
                    Me._items.Add("SalesLastYear", Me._salesLastYear)
                    Me._items.Add("SalesLastYear_LikeTotal", Me._salesLastYear_LikeTotal)
                    Me._items.Add("BudgetVar", Me._budgetVar)
                    Me._items.Add("BudgetVar_LikeTotal", Me._budgetVar_LikeTotal)
                    Me._items.Add("SalesLastYearVar", Me._salesLastYearVar)
                    Me._items.Add("SalesLastYearVar_LikeTotal", Me._salesLastYearVar_LikeTotal)
                    ' The key is "SalesMonthtoDate" with a lowercase t. Items("SalesMonthToDate")
                    ' throws KeyNotFoundException because Dictionary keys are case-sensitive.
                    Me._items.Add("SalesMonthtoDate", Me._salesMonthtoDate)
                    Me._items.Add("SalesMonthtoDate_LikeTotal", Me._salesMonthtoDate_LikeTotal)
                    Me._items.Add("BudgetMonthtoDate", Me._budgetMonthtoDate)
                    Me._items.Add("BudgetMonthtoDate_LikeTotal", Me._budgetMonthtoDate_LikeTotal)
                    Me._items.Add("SalesMonthToDateLastYear", Me._salesMonthToDateLastYear)
                    Me._items.Add("SalesMonthToDateLastYear_LikeTotal", Me._salesMonthToDateLastYear_LikeTotal)
                    Me._items.Add("BudgetMonthToDateVar", Me._budgetMonthToDateVar)
                    Me._items.Add("BudgetMonthToDateVar_LikeTotal", Me._budgetMonthToDateVar_LikeTotal)
                    Me._items.Add("SalesMonthToDateLastYearVar", Me._salesMonthToDateLastYearVar)
                    Me._items.Add("SalesMonthToDateLastYearVar_LikeTotal", Me._salesMonthToDateLastYearVar_LikeTotal)
                    Me._items.Add("SalesYearToDate", Me._salesYearToDate)
                    Me._items.Add("SalesYearToDate_LikeTotal", Me._salesYearToDate_LikeTotal)
                    Me._items.Add("BudgetYearToDate", Me._budgetYearToDate)
                    Me._items.Add("BudgetYearToDate_LikeTotal", Me._budgetYearToDate_LikeTotal)
                    Me._items.Add("SalesYearToDateLastYear", Me._salesYearToDateLastYear)
                    Me._items.Add("SalesYearToDateLastYear_LikeTotal", Me._salesYearToDateLastYear_LikeTotal)
                    Me._items.Add("BudgetYearToDateVar", Me._budgetYearToDateVar)
                    Me._items.Add("BudgetYearToDateVar_LikeTotal", Me._budgetYearToDateVar_LikeTotal)
                    Me._items.Add("SalesYearToDateLastYearVar", Me._salesYearToDateLastYearVar)
                    ' Thirty-five entries in total. Add throws ArgumentException on a duplicate
                    ' key, so a newly added key must differ from all of these.
                    Me._items.Add("SalesYearToDateLastYearVar_LikeTotal", Me._salesYearToDateLastYearVar_LikeTotal)
                End If
                ' Returns the cached instance itself. A caller that adds, removes or changes
                ' entries alters what later callers see, until a setter clears the cache.
                Return Me._items
            End Get
        End Property
#End Region

#Region "factory methods"
        ''' <summary>
        ''' One shared line with String.Empty for every string and 0 for every measure. Because the
        ''' instance is shared, a property set on it by one caller is seen by every later reader of
        ''' Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As SalesReportLine
            Get
                ' Built on first access only. Later reads return the same object without resetting
                ' its values.
                If SalesReportLine._empty Is Nothing Then
                    SalesReportLine._empty = New SalesReportLine
                    With SalesReportLine._empty
                        ' These assignments go through the setters. Each string goes from Nothing
                        ' to String.Empty, which passes the first test and calls
                        ' OnPropertyChanged, so building Empty makes five notifications.
                        .Country = String.Empty
                        .State = String.Empty
                        .Area = String.Empty
                        .Entity = String.Empty
                        .ReportLevel = String.Empty
                        ' The Decimal fields already start at 0, so each of these assignments
                        ' finds an equal value and makes no change. None of the thirty measures
                        ' notifies while Empty is built.
                        .Sales = 0
                        .Sales_LikeTotal = 0
                        .Budget = 0
                        .Budget_LikeTotal = 0
                        .SalesLastYear = 0
                        .SalesLastYear_LikeTotal = 0
                        .BudgetVar = 0
                        .BudgetVar_LikeTotal = 0
                        .SalesLastYearVar = 0
                        .SalesLastYearVar_LikeTotal = 0
                        .SalesMonthtoDate = 0
                        .SalesMonthtoDate_LikeTotal = 0
                        .BudgetMonthtoDate = 0
                        .BudgetMonthtoDate_LikeTotal = 0
                        .SalesMonthToDateLastYear = 0
                        .SalesMonthToDateLastYear_LikeTotal = 0
                        .BudgetMonthToDateVar = 0
                        .BudgetMonthToDateVar_LikeTotal = 0
                        .SalesMonthToDateLastYearVar = 0
                        .SalesMonthToDateLastYearVar_LikeTotal = 0
                        .SalesYearToDate = 0
                        .SalesYearToDate_LikeTotal = 0
                        .BudgetYearToDate = 0
                        .BudgetYearToDate_LikeTotal = 0
                        .SalesYearToDateLastYear = 0
                        .SalesYearToDateLastYear_LikeTotal = 0
                        .BudgetYearToDateVar = 0
                        .BudgetYearToDateVar_LikeTotal = 0
                        .SalesYearToDateLastYearVar = 0
                        .SalesYearToDateLastYearVar_LikeTotal = 0
                    End With
                End If
                ' The strings here are String.Empty, not Nothing. A comparison with a
                ' default-constructed line finds the five strings different while all measures
                ' match.
                Return SalesReportLine._empty
            End Get
        End Property
        ''' <summary>
        ''' Shared and Shadows, so it hides any base-class member of the same name. Calling it
        ''' through a base-class type runs the base version, not this one. The list is built anew on
        ''' every call.
        ''' </summary>
        Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim myReturn As New RENVATEC.Utilities.PropertyInfoCollection
            ' The type is fixed to SalesReportLine, so a subclass calling this still gets only
            ' these thirty-five properties, not any it adds.
            Dim myType As Type = GetType(SalesReportLine)
            ' GetProperty matches the name case-sensitively and returns Nothing when no property
            ' has that name. Renaming a property without updating its string here adds Nothing to
            ' the list.
            myReturn.Add(myType.GetProperty("Country"))
            myReturn.Add(myType.GetProperty("State"))
            myReturn.Add(myType.GetProperty("Area"))
            myReturn.Add(myType.GetProperty("Entity"))
            myReturn.Add(myType.GetProperty("ReportLevel"))
            myReturn.Add(myType.GetProperty("Sales"))
            myReturn.Add(myType.GetProperty("Sales_LikeTotal"))
            myReturn.Add(myType.GetProperty("Budget"))
            myReturn.Add(myType.GetProperty("Budget_LikeTotal"))
            myReturn.Add(myType.GetProperty("SalesLastYear"))
            myReturn.Add(myType.GetProperty("SalesLastYear_LikeTotal"))
            myReturn.Add(myType.GetProperty("BudgetVar"))
            myReturn.Add(myType.GetProperty("BudgetVar_LikeTotal"))
            myReturn.Add(myType.GetProperty("SalesLastYearVar"))
            myReturn.Add(myType.GetProperty("SalesLastYearVar_LikeTotal"))
            ' The lowercase-t spelling must match the property name exactly, or GetProperty
            ' returns Nothing for this entry.
            myReturn.Add(myType.GetProperty("SalesMonthtoDate"))
            myReturn.Add(myType.GetProperty("SalesMonthtoDate_LikeTotal"))
            myReturn.Add(myType.GetProperty("BudgetMonthtoDate"))
            myReturn.Add(myType.GetProperty("BudgetMonthtoDate_LikeTotal"))
            myReturn.Add(myType.GetProperty("SalesMonthToDateLastYear"))
            myReturn.Add(myType.GetProperty("SalesMonthToDateLastYear_LikeTotal"))
            myReturn.Add(myType.GetProperty("BudgetMonthToDateVar"))
            myReturn.Add(myType.GetProperty("BudgetMonthToDateVar_LikeTotal"))
            myReturn.Add(myType.GetProperty("SalesMonthToDateLastYearVar"))
            myReturn.Add(myType.GetProperty("SalesMonthToDateLastYearVar_LikeTotal"))
            myReturn.Add(myType.GetProperty("SalesYearToDate"))
            myReturn.Add(myType.GetProperty("SalesYearToDate_LikeTotal"))
            myReturn.Add(myType.GetProperty("BudgetYearToDate"))
            myReturn.Add(myType.GetProperty("BudgetYearToDate_LikeTotal"))
            myReturn.Add(myType.GetProperty("SalesYearToDateLastYear"))
            myReturn.Add(myType.GetProperty("SalesYearToDateLastYear_LikeTotal"))
            myReturn.Add(myType.GetProperty("BudgetYearToDateVar"))
            myReturn.Add(myType.GetProperty("BudgetYearToDateVar_LikeTotal"))
            myReturn.Add(myType.GetProperty("SalesYearToDateLastYearVar"))
            myReturn.Add(myType.GetProperty("SalesYearToDateLastYearVar_LikeTotal"))
            ' The list follows field order, and that order is the same as in the constructors,
            ' Items and Empty.
            Return myReturn
        End Function
        ''' <summary>
        ''' Shared and Shadows like PropertyInformation. It returns the same list, so readers and
        ''' other users of PropertyInformation work with the same set and order of properties.
        ''' </summary>
        Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace
