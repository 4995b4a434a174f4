' Holds one row of a stock variance report: five text fields that place the row (country, state,
' area, entity, report level) and twenty-one decimal figures for waste, variance, adjustment,
' sales and their week, month-to-date and year-to-date counterparts. Instances are filled from
' positional arguments, from a DataRow or from an IDictionary, and both lookup constructors use
' the property names as keys. Each property setter stores a changed value, drops the cached Items
' dictionary and then raises a change notification through the base class, so Items rebuilds from
' the current fields on its next read. Shared members give a single zero-filled Empty instance and
' the reflected property list, in the same order as Items.
Imports System.Collections.Generic

Namespace Inventory
  ''' <summary>
  ''' Marked serializable, so binary serialization carries the instance fields, including the cached
  ''' _items dictionary; the Shared _empty field belongs to no instance and is not serialized with
  ''' one.
  ''' </summary>
  <Serializable()> _
  Public Class StockVarianceReportLine
    Inherits Brinofen.Common.Domain.EntityBase
#Region " Member Variables "
    ''' <summary>
    ''' Every backing field carries this attribute, so debugger windows list the public properties
    ''' rather than a second copy of each value under its underscore name.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _country As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _state As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _area As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportLevel As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _waste As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _variance As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _adjust_Amt As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPerc As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekLastYear As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekLastYearVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monthToDateWaste As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monthToDateVariance As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _monthToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesMonthToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPercMonthToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearMonthToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearMonthVar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _yearToDateWaste As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _yearToDateVariance As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _yearToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesYearToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPercYearToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearToDate As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastYearVar As Decimal = Nothing
    ''' <summary>
    ''' Lazily created instance behind the Shared Empty property; being Shared, one object serves
    ''' every caller in the application domain.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As StockVarianceReportLine
#End Region
#Region " Property Change Handlers "
    Public Overridable Property Country() As String
      Get
        Return _country
      End Get
      Set(ByVal value As String)
        ' The three tests cover each null pairing: Nothing to a value, a value to a different
        ' value, and a value to Nothing. _country.Equals is reached only when the first test
        ' failed and value is not Nothing, so _country cannot be Nothing there. String.Equals is
        ' ordinal and case-sensitive: "US" to "us" fires, "US" to "US" and Nothing to Nothing do
        ' nothing, and Nothing to "" counts as a change.
        If (_country Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _country.Equals(value)) OrElse (value Is Nothing AndAlso _country IsNot Nothing)) Then
          _country = value
          ' Clears the cached Items snapshot so the next read rebuilds it. This runs before
          ' OnPropertyChanged, so a handler that reads Items during the event gets the new
          ' values.
          _items = Nothing
          OnPropertyChanged("Country")
        End If
      End Set
    End Property
    Public Overridable Property State() As String
      Get
        Return _state
      End Get
      Set(ByVal value As String)
        ' Same change test as Country, including the case-sensitive comparison and Nothing versus
        ' empty string being treated as different.
        If (_state Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _state.Equals(value)) OrElse (value Is Nothing AndAlso _state IsNot Nothing)) Then
          _state = value
          _items = Nothing
          ' The event name is a literal string that must match the property name; renaming State
          ' without changing this text would notify listeners of a name that no longer exists.
          OnPropertyChanged("State")
        End If
      End Set
    End Property
    Public Overridable Property Area() As String
      Get
        Return _area
      End Get
      Set(ByVal value As String)
        ' Same null-aware test as the other string properties; only a real change clears the cache
        ' and notifies.
        If (_area Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _area.Equals(value)) OrElse (value Is Nothing AndAlso _area IsNot Nothing)) Then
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
        If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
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
        ' ReportLevel is stored as free text; nothing in this class checks it against a fixed set
        ' of values.
        If (_reportLevel Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _reportLevel.Equals(value)) OrElse (value Is Nothing AndAlso _reportLevel IsNot Nothing)) Then
          _reportLevel = value
          _items = Nothing
          OnPropertyChanged("ReportLevel")
        End If
      End Set
    End Property
    ''' <summary>
    ''' Each numeric property follows one pattern: the getter returns the field, and the setter
    ''' compares, stores, clears the Items cache and then notifies.
    ''' </summary>
    Public Overridable Property Waste() As Decimal
      Get
        Return _waste
      End Get
      Set(ByVal value As Decimal)
        ' CObj boxes the Decimal, and a boxed value type is never Nothing, so the first and third
        ' tests are False and only Not _waste.Equals(value) decides. Decimal.Equals compares
        ' numeric value, not scale: with 1.0 stored, setting 1.00 raises no event and keeps the
        ' stored 1.0, while setting 1.01 does.
        If (CObj(_waste) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _waste.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_waste) IsNot Nothing)) Then
          _waste = value
          _items = Nothing
          ' Raised only after the field and the cache reset, so a listener reading Waste sees the
          ' new figure.
          OnPropertyChanged("Waste")
        End If
      End Set
    End Property
    Public Overridable Property Variance() As Decimal
      Get
        Return _variance
      End Get
      Set(ByVal value As Decimal)
        ' Same rule as Waste: only a numerically different Decimal counts as a change, so setting
        ' 0 on a freshly constructed instance is silent.
        If (CObj(_variance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _variance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_variance) IsNot Nothing)) Then
          _variance = value
          _items = Nothing
          OnPropertyChanged("Variance")
        End If
      End Set
    End Property
    Public Overridable Property Adjust_Amt() As Decimal
      Get
        Return _adjust_Amt
      End Get
      Set(ByVal value As Decimal)
        ' Stored as given, with no sign or range check; an adjustment can be negative or zero.
        If (CObj(_adjust_Amt) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _adjust_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_adjust_Amt) IsNot Nothing)) Then
          _adjust_Amt = value
          _items = Nothing
          OnPropertyChanged("Adjust_Amt")
        End If
      End Set
    End Property

    Public Overridable Property Sales() As Decimal
      Get
        Return _sales
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing)) Then
          _sales = value
          _items = Nothing
          OnPropertyChanged("Sales")
        End If
      End Set
    End Property
    ''' <summary>
    ''' Stored as given; nothing here derives it from Sales or checks its range, so whether it is a
    ''' fraction or a value out of 100 depends on the source that supplies it.
    ''' </summary>
    Public Overridable Property SalesPerc() As Decimal
      Get
        Return _salesPerc
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_salesPerc) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesPerc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPerc) IsNot Nothing)) Then
          _salesPerc = value
          _items = Nothing
          OnPropertyChanged("SalesPerc")
        End If
      End Set
    End Property
    Public Overridable Property WeekLastYear() As Decimal
      Get
        Return _weekLastYear
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_weekLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _weekLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weekLastYear) IsNot Nothing)) Then
          _weekLastYear = value
          _items = Nothing
          OnPropertyChanged("WeekLastYear")
        End If
      End Set
    End Property
    ''' <summary>
    ''' Held independently of WeekLastYear; setting either one does not recompute the other.
    ''' </summary>
    Public Overridable Property WeekLastYearVar() As Decimal
      Get
        Return _weekLastYearVar
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_weekLastYearVar) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _weekLastYearVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weekLastYearVar) IsNot Nothing)) Then
          _weekLastYearVar = value
          _items = Nothing
          OnPropertyChanged("WeekLastYearVar")
        End If
      End Set
    End Property
    Public Overridable Property MonthToDateWaste() As Decimal
      Get
        Return _monthToDateWaste
      End Get
      Set(ByVal value As Decimal)
        ' The month-to-date figures are separate fields; none is derived from the weekly values in
        ' this class.
        If (CObj(_monthToDateWaste) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _monthToDateWaste.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_monthToDateWaste) IsNot Nothing)) Then
          _monthToDateWaste = value
          _items = Nothing
          OnPropertyChanged("MonthToDateWaste")
        End If
      End Set
    End Property
    Public Overridable Property MonthToDateVariance() As Decimal
      Get
        Return _monthToDateVariance
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_monthToDateVariance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _monthToDateVariance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_monthToDateVariance) IsNot Nothing)) Then
          _monthToDateVariance = value
          _items = Nothing
          OnPropertyChanged("MonthToDateVariance")
        End If
      End Set
    End Property

    Public Overridable Property MonthToDate() As Decimal
      Get
        Return _monthToDate
      End Get
      Set(ByVal value As Decimal)
        ' Change detection is the same Decimal.Equals test, so 100 and 100.00 are treated as equal
        ' and produce no notification.
        If (CObj(_monthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _monthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_monthToDate) IsNot Nothing)) Then
          _monthToDate = value
          _items = Nothing
          OnPropertyChanged("MonthToDate")
        End If
      End Set
    End Property
    Public Overridable Property SalesMonthToDate() As Decimal
      Get
        Return _salesMonthToDate
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_salesMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesMonthToDate) IsNot Nothing)) Then
          _salesMonthToDate = value
          _items = Nothing
          OnPropertyChanged("SalesMonthToDate")
        End If
      End Set
    End Property
    ''' <summary>
    ''' Like SalesPerc, the month-to-date percentage is stored as supplied and never recalculated
    ''' from SalesMonthToDate.
    ''' </summary>
    Public Overridable Property SalesPercMonthToDate() As Decimal
      Get
        Return _salesPercMonthToDate
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_salesPercMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesPercMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPercMonthToDate) IsNot Nothing)) Then
          _salesPercMonthToDate = value
          _items = Nothing
          OnPropertyChanged("SalesPercMonthToDate")
        End If
      End Set
    End Property

    Public Overridable Property LastYearMonthToDate() As Decimal
      Get
        Return _lastYearMonthToDate
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_lastYearMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lastYearMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lastYearMonthToDate) IsNot Nothing)) Then
          _lastYearMonthToDate = value
          _items = Nothing
          OnPropertyChanged("LastYearMonthToDate")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Stored independently of LastYearMonthToDate and MonthToDate; this class does not compute the
    ''' difference.
    ''' </summary>
    Public Overridable Property LastYearMonthVar() As Decimal
      Get
        Return _lastYearMonthVar
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_lastYearMonthVar) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lastYearMonthVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lastYearMonthVar) IsNot Nothing)) Then
          _lastYearMonthVar = value
          _items = Nothing
          OnPropertyChanged("LastYearMonthVar")
        End If
      End Set
    End Property
    Public Overridable Property YearToDateWaste() As Decimal
      Get
        Return _yearToDateWaste
      End Get
      Set(ByVal value As Decimal)
        ' The year-to-date group mirrors the month-to-date group field for field, with the same
        ' setter behaviour.
        If (CObj(_yearToDateWaste) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _yearToDateWaste.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_yearToDateWaste) IsNot Nothing)) Then
          _yearToDateWaste = value
          _items = Nothing
          OnPropertyChanged("YearToDateWaste")
        End If
      End Set
    End Property
    Public Overridable Property YearToDateVariance() As Decimal
      Get
        Return _yearToDateVariance
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_yearToDateVariance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _yearToDateVariance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_yearToDateVariance) IsNot Nothing)) Then
          _yearToDateVariance = value
          _items = Nothing
          OnPropertyChanged("YearToDateVariance")
        End If
      End Set
    End Property

    Public Overridable Property YearToDate() As Decimal
      Get
        Return _yearToDate
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_yearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _yearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_yearToDate) IsNot Nothing)) Then
          _yearToDate = value
          _items = Nothing
          OnPropertyChanged("YearToDate")
        End If
      End Set
    End Property
    Public Overridable Property SalesYearToDate() As Decimal
      Get
        Return _salesYearToDate
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_salesYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesYearToDate) IsNot Nothing)) Then
          _salesYearToDate = value
          _items = Nothing
          OnPropertyChanged("SalesYearToDate")
        End If
      End Set
    End Property
    ''' <summary>
    ''' Stored as supplied; no link to SalesYearToDate is enforced.
    ''' </summary>
    Public Overridable Property SalesPercYearToDate() As Decimal
      Get
        Return _salesPercYearToDate
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_salesPercYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesPercYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPercYearToDate) IsNot Nothing)) Then
          _salesPercYearToDate = value
          _items = Nothing
          OnPropertyChanged("SalesPercYearToDate")
        End If
      End Set
    End Property

    Public Overridable Property LastYearToDate() As Decimal
      Get
        Return _lastYearToDate
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_lastYearToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lastYearToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lastYearToDate) IsNot Nothing)) Then
          _lastYearToDate = value
          _items = Nothing
          OnPropertyChanged("LastYearToDate")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Last numeric property; its key, field and reflected entry also come last in Items and
    ''' PropertyInformation.
    ''' </summary>
    Public Overridable Property LastYearVar() As Decimal
      Get
        Return _lastYearVar
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_lastYearVar) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lastYearVar.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lastYearVar) IsNot Nothing)) Then
          _lastYearVar = value
          _items = Nothing
          OnPropertyChanged("LastYearVar")
        End If
      End Set
    End Property
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves the strings as Nothing and every decimal at 0; Empty builds on this constructor and
    ''' then sets values through the properties, which raises notifications.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Copies the arguments straight into the fields, bypassing the setters, so no change
    ''' notification is raised and _items, still Nothing, is built from these values on first read.
    ''' The twenty-one decimals are positional and share one type, so two swapped arguments compile
    ''' without error.
    ''' </summary>
    Public Sub New(ByVal country As String, ByVal state As String, ByVal area As String, ByVal entity As String, ByVal reportLevel As String, ByVal waste As Decimal, _
                    ByVal variance As Decimal, ByVal adjust_Amt As Decimal, ByVal sales As Decimal, ByVal salesPerc As Decimal, ByVal weekLastYear As Decimal, _
                    ByVal weekLastYearVar As Decimal, ByVal monthToDateWaste As Decimal, ByVal monthToDateVariance As Decimal, ByVal monthToDate As Decimal, ByVal salesMonthToDate As Decimal, ByVal salesPercMonthToDate As Decimal, _
                    ByVal lastYearMonthToDate As Decimal, ByVal lastYearMonthVar As Decimal, ByVal yearToDateWaste As Decimal, ByVal yearToDateVariance As Decimal, ByVal yearToDate As Decimal, ByVal salesYearToDate As Decimal, ByVal salesPercYearToDate As Decimal, _
                    ByVal lastYearToDate As Decimal, ByVal lastYearVar As Decimal)
      Me._country = country
      Me._state = state
      Me._area = area
      Me._entity = entity
      Me._reportLevel = reportLevel
      Me._waste = waste
      Me._variance = variance
      Me._adjust_Amt = adjust_Amt
      Me._sales = sales
      Me._salesPerc = salesPerc
      Me._weekLastYear = weekLastYear
      Me._weekLastYearVar = weekLastYearVar
      Me._monthToDateWaste = monthToDateWaste
      Me._monthToDateVariance = monthToDateVariance
      Me._monthToDate = monthToDate
      Me._salesMonthToDate = salesMonthToDate
      Me._salesPercMonthToDate = salesPercMonthToDate
      Me._lastYearMonthToDate = lastYearMonthToDate
      Me._lastYearMonthVar = lastYearMonthVar
      Me._yearToDateWaste = yearToDateWaste
      Me._yearToDateVariance = yearToDateVariance
      Me._yearToDate = yearToDate
      Me._salesYearToDate = salesYearToDate
      Me._salesPercYearToDate = salesPercYearToDate
      Me._lastYearToDate = lastYearToDate
      Me._lastYearVar = lastYearVar
    End Sub

    ''' <summary>
    ''' Reads each field from the row column with the property's name through the shared helper,
    ''' without going through the setters. The string fallback passed here is Nothing, whereas the
    ''' dictionary constructor passes String.Empty, so the two paths can leave different string
    ''' values when the helper falls back.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
      Me._country = Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
      Me._state = Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
      Me._area = Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
      Me._entity = Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
      Me._reportLevel = Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
      ' With Decimal as the type argument, Nothing is passed as the Decimal default, so the
      ' fallback for every numeric column is 0.
      Me._waste = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Waste", Nothing)
      Me._variance = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Variance", Nothing)
      Me._adjust_Amt = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Adjust_Amt", Nothing)
      Me._sales = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", Nothing)
      Me._salesPerc = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesPerc", Nothing)
      Me._weekLastYear = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "WeekLastYear", Nothing)
      Me._weekLastYearVar = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "WeekLastYearVar", Nothing)
      Me._monthToDateWaste = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "MonthToDateWaste", Nothing)
      Me._monthToDateVariance = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "MonthToDateVariance", Nothing)
      Me._monthToDate = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "MonthToDate", Nothing)
      Me._salesMonthToDate = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesMonthToDate", Nothing)
      Me._salesPercMonthToDate = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesPercMonthToDate", Nothing)
      Me._lastYearMonthToDate = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "LastYearMonthToDate", Nothing)
      Me._lastYearMonthVar = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "LastYearMonthVar", Nothing)
      Me._yearToDateWaste = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "YearToDateWaste", Nothing)
      Me._yearToDateVariance = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "YearToDateVariance", Nothing)
      Me._yearToDate = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "YearToDate", Nothing)
      Me._salesYearToDate = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesYearToDate", Nothing)
      Me._salesPercYearToDate = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesPercYearToDate", Nothing)
      Me._lastYearToDate = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "LastYearToDate", Nothing)
      Me._lastYearVar = Common.Data.DataHelper.TryGetValueFromRow(Of Decimal)(row, "LastYearVar", Nothing)
    End Sub

    ''' <summary>
    ''' Same mapping as the DataRow constructor, but looked up by dictionary key and with
    ''' String.Empty as the string fallback. The keys are the property names, the same keys Items
    ''' produces, and Dictionary(Of String, Object) implements IDictionary, so an Items dictionary
    ''' from one instance can be passed here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      Me._country = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
      Me._state = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
      Me._area = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
      Me._entity = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
      Me._reportLevel = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
      Me._waste = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Waste", Nothing)
      Me._variance = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Variance", Nothing)
      Me._adjust_Amt = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Adjust_Amt", Nothing)
      Me._sales = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", Nothing)
      Me._salesPerc = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesPerc", Nothing)
      Me._weekLastYear = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WeekLastYear", Nothing)
      Me._weekLastYearVar = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WeekLastYearVar", Nothing)
      Me._monthToDateWaste = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MonthToDateWaste", Nothing)
      Me._monthToDateVariance = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MonthToDateVariance", Nothing)
      Me._monthToDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MonthToDate", Nothing)
      Me._salesMonthToDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesMonthToDate", Nothing)
      Me._salesPercMonthToDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesPercMonthToDate", Nothing)
      Me._lastYearMonthToDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LastYearMonthToDate", Nothing)
      Me._lastYearMonthVar = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LastYearMonthVar", Nothing)
      Me._yearToDateWaste = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "YearToDateWaste", Nothing)
      Me._yearToDateVariance = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "YearToDateVariance", Nothing)
      Me._yearToDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "YearToDate", Nothing)
      Me._salesYearToDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesYearToDate", Nothing)
      Me._salesPercYearToDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesPercYearToDate", Nothing)
      Me._lastYearToDate = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LastYearToDate", Nothing)
      Me._lastYearVar = Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LastYearVar", Nothing)
    End Sub

#End Region
    ''' <summary>
    ''' Lazily built snapshot of all fields keyed by property name; Nothing means it is stale or not
    ''' yet built. Every property setter resets it, and only the Items getter fills it.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps the XmlSerializer away from this dictionary, a type that serializer does not
    ''' handle.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
      Get
        ' Built only when missing; repeated reads with no set in between return the same
        ' dictionary object, so changes a caller makes to it last until the next property set
        ' discards it.
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)

          ' Add is used rather than the indexer, so a repeated key would throw; the 26 keys here
          ' are distinct and spelled exactly as the properties and the lookup keys in the
          ' constructors.
          _items.Add("Country", Me._country)
          _items.Add("State", Me._state)
          _items.Add("Area", Me._area)
          _items.Add("Entity", Me._entity)
          _items.Add("ReportLevel", Me._reportLevel)
          ' Decimal fields are boxed into Object as they are added, so the dictionary holds
          ' copies; a later set changes the field and clears the cache rather than altering these
          ' boxed values.
          _items.Add("Waste", Me._waste)
          _items.Add("Variance", Me._variance)
          _items.Add("Adjust_Amt", Me._adjust_Amt)
          _items.Add("Sales", Me._sales)
          _items.Add("SalesPerc", Me._salesPerc)
          _items.Add("WeekLastYear", Me._weekLastYear)
          _items.Add("WeekLastYearVar", Me._weekLastYearVar)
          _items.Add("MonthToDateWaste", Me._monthToDateWaste)
          _items.Add("MonthToDateVariance", Me._monthToDateVariance)
          _items.Add("MonthToDate", Me._monthToDate)
          _items.Add("SalesMonthToDate", Me._salesMonthToDate)
          _items.Add("SalesPercMonthToDate", Me._salesPercMonthToDate)
          _items.Add("LastYearMonthToDate", Me._lastYearMonthToDate)
          _items.Add("LastYearMonthVar", Me._lastYearMonthVar)
          _items.Add("YearToDateWaste", Me._yearToDateWaste)
          _items.Add("YearToDateVariance", Me._yearToDateVariance)
          _items.Add("YearToDate", Me._yearToDate)
          _items.Add("SalesYearToDate", Me._salesYearToDate)
          _items.Add("SalesPercYearToDate", Me._salesPercYearToDate)
          _items.Add("LastYearToDate", Me._lastYearToDate)
          _items.Add("LastYearVar", Me._lastYearVar)
        End If
        Return _items
      End Get
    End Property
    ''' <summary>
    ''' Shadows hides any base-class Empty, so StockVarianceReportLine.Empty returns this type,
    ''' while a call made through an EntityBase reference binds to the base member.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As StockVarianceReportLine
      Get
        ' Created on first access and reused afterwards; every caller gets the same object, so a
        ' property set through one reference is seen by every later reader of Empty.
        If _empty Is Nothing Then
          ' Starts from the parameterless constructor, so before the With block the strings are
          ' Nothing and the decimals 0.
          Dim emptyInstance As New StockVarianceReportLine
          With emptyInstance
            ' Setting String.Empty over Nothing passes the change test, so each of the five string
            ' setters clears _items and raises a notification on the new instance; the result
            ' holds empty strings, not Nothing.
            .Country = String.Empty
            .State = String.Empty
            .Area = String.Empty
            .Entity = String.Empty
            .ReportLevel = String.Empty
            ' The decimal fields are already 0, so Decimal.Equals reports no change and these
            ' assignments raise nothing; they only spell out the values Empty carries.
            .Waste = Decimal.Zero
            .Variance = Decimal.Zero
            .Adjust_Amt = Decimal.Zero
            .Sales = Decimal.Zero
            .SalesPerc = Decimal.Zero
            .WeekLastYear = Decimal.Zero
            .WeekLastYearVar = Decimal.Zero
            .MonthToDateWaste = Decimal.Zero
            .MonthToDateVariance = Decimal.Zero
            .MonthToDate = Decimal.Zero
            .SalesMonthToDate = Decimal.Zero
            .SalesPercMonthToDate = Decimal.Zero
            .LastYearMonthToDate = Decimal.Zero
            .LastYearMonthVar = Decimal.Zero
            .YearToDateWaste = Decimal.Zero
            .YearToDateVariance = Decimal.Zero
            .YearToDate = Decimal.Zero
            .SalesYearToDate = Decimal.Zero
            .SalesPercYearToDate = Decimal.Zero
            .LastYearToDate = Decimal.Zero
            .LastYearVar = Decimal.Zero
          End With
          ' Assigned only after every property has been set, so the cached instance is fully
          ' filled when it is first returned.
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property


    ''' <summary>
    ''' Returns a new collection on each call, finding each public property by name through
    ''' reflection. Type.GetProperty returns Nothing for a name that matches no public property, so
    ''' renaming a property without updating its string here would add Nothing to the collection.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
      Dim myType As Type = GetType(StockVarianceReportLine)

      ' Strings first, then decimals, in the same order as the fields, the constructors and Items.
      properties.Add(myType.GetProperty("Country"))
      properties.Add(myType.GetProperty("State"))
      properties.Add(myType.GetProperty("Area"))
      properties.Add(myType.GetProperty("Entity"))
      properties.Add(myType.GetProperty("ReportLevel"))
      properties.Add(myType.GetProperty("Waste"))
      properties.Add(myType.GetProperty("Variance"))
      properties.Add(myType.GetProperty("Adjust_Amt"))
      properties.Add(myType.GetProperty("Sales"))
      properties.Add(myType.GetProperty("SalesPerc"))
      properties.Add(myType.GetProperty("WeekLastYear"))
      properties.Add(myType.GetProperty("WeekLastYearVar"))
      properties.Add(myType.GetProperty("MonthToDateWaste"))
      properties.Add(myType.GetProperty("MonthToDateVariance"))
      properties.Add(myType.GetProperty("MonthToDate"))
      properties.Add(myType.GetProperty("SalesMonthToDate"))
      properties.Add(myType.GetProperty("SalesPercMonthToDate"))
      properties.Add(myType.GetProperty("LastYearMonthToDate"))
      properties.Add(myType.GetProperty("LastYearMonthVar"))
      properties.Add(myType.GetProperty("YearToDateWaste"))
      properties.Add(myType.GetProperty("YearToDateVariance"))
      properties.Add(myType.GetProperty("YearToDate"))
      properties.Add(myType.GetProperty("SalesYearToDate"))
      properties.Add(myType.GetProperty("SalesPercYearToDate"))
      properties.Add(myType.GetProperty("LastYearToDate"))
      properties.Add(myType.GetProperty("LastYearVar"))
      Return properties
    End Function

    ''' <summary>
    ''' Returns exactly what PropertyInformation builds, so a change to the property list only needs
    ''' to be made in PropertyInformation.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

  End Class

End Namespace
