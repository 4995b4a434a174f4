' Carries ten dates and three integers for a reporting calendar position, with the ten dates
' arranged as five plain and LY pairs, all exposed as change-notifying properties. Values arrive
' through the full constructor, from the current row of an IDataReader, or from an IDictionary,
' and the last two look each value up under its property's name. A setter that changes a value
' discards the Items cache before raising OnPropertyChanged, so Items is rebuilt from the fields
' on its next read. Empty supplies one shared instance filled with MxConstants.DATETIME_NULL and
' Int32.MinValue, the same values the loading constructors pass to DataHelper. PropertyInformation
' lists the properties by reflection in the order Items uses.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports System.Data
Imports System.Reflection

Namespace Reporting

''' <summary>
''' Each property is Overridable, so a derived type can intercept reads and writes, but the
''' constructors and Items read and write the backing fields directly and so bypass any such
''' override.
''' </summary>
<Serializable()> _
Public Class SameStoreSalesReportDate
	Inherits EntityBase

	#Region "Fields"
	
	''' <summary>
	''' DebuggerBrowsable Never hides every backing field, so the debugger shows each value once,
	''' through its property.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _currentDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lYCurrentDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _weekStartDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lYWeekStartDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _periodStartDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lYPeriodStartDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _yearStartDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lYYearStartDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lastPeriodStartDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _lYLastPeriodStartDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _calendarWeekStartDayOfWeek As Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _monthNo As Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _weekNo As Int32

	''' <summary>
	''' Lazily built snapshot for Items, where Nothing means not yet built or stale. The
	''' constructors need not reset it because it starts as Nothing.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	#End Region

	#Region "Constructors"

	''' <summary>
	''' Leaves the dates at DateTime's default and the integers at 0, not the values Empty uses. For
	''' example, New().MonthNo is 0 while Empty.MonthNo is Int32.MinValue. XmlSerializer also needs
	''' a public parameterless constructor to create instances.
	''' </summary>
	Public Sub New()
	End Sub
	
	''' <summary>
	''' Assigns the fields directly, so no PropertyChanged events fire during construction and any
	''' values, including the markers Empty uses, are accepted unchecked.
	''' </summary>
	Public Sub New( _
			ByVal currentDate As DateTime, _
			ByVal lYCurrentDate As DateTime, _
			ByVal weekStartDate As DateTime, _
			ByVal lYWeekStartDate As DateTime, _
			ByVal periodStartDate As DateTime, _
			ByVal lYPeriodStartDate As DateTime, _
			ByVal yearStartDate As DateTime, _
			ByVal lYYearStartDate As DateTime, _
			ByVal lastPeriodStartDate As DateTime, _
			ByVal lYLastPeriodStartDate As DateTime, _
			ByVal calendarWeekStartDayOfWeek As Int32, _
			ByVal monthNo As Int32, _
			ByVal weekNo As Int32)
		MyBase.New()
		_currentDate = currentDate
		_lYCurrentDate = lYCurrentDate
		_weekStartDate = weekStartDate
		_lYWeekStartDate = lYWeekStartDate
		_periodStartDate = periodStartDate
		_lYPeriodStartDate = lYPeriodStartDate
		_yearStartDate = yearStartDate
		_lYYearStartDate = lYYearStartDate
		_lastPeriodStartDate = lastPeriodStartDate
		_lYLastPeriodStartDate = lYLastPeriodStartDate
		_calendarWeekStartDayOfWeek = calendarWeekStartDayOfWeek
		_monthNo = monthNo
		_weekNo = weekNo
	End Sub

	''' <summary>
	''' Closes the reader after the one row is read. A caller that still has rows to read must use
	''' the two-argument overload with False.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	
	''' <summary>
	''' Reads whatever row the reader is already positioned on and never calls Read, so the caller
	''' must advance it first. Each column is looked up under its property's name, with
	''' DATETIME_NULL or Int32.MinValue passed as the last argument.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		_currentDate = DataHelper.TryGetValueFromReader(reader, "CurrentDate", MxConstants.DATETIME_NULL)
		_lYCurrentDate = DataHelper.TryGetValueFromReader(reader, "LYCurrentDate", MxConstants.DATETIME_NULL)
		_weekStartDate = DataHelper.TryGetValueFromReader(reader, "WeekStartDate", MxConstants.DATETIME_NULL)
		_lYWeekStartDate = DataHelper.TryGetValueFromReader(reader, "LYWeekStartDate", MxConstants.DATETIME_NULL)
		_periodStartDate = DataHelper.TryGetValueFromReader(reader, "PeriodStartDate", MxConstants.DATETIME_NULL)
		_lYPeriodStartDate = DataHelper.TryGetValueFromReader(reader, "LYPeriodStartDate", MxConstants.DATETIME_NULL)
		_yearStartDate = DataHelper.TryGetValueFromReader(reader, "YearStartDate", MxConstants.DATETIME_NULL)
		_lYYearStartDate = DataHelper.TryGetValueFromReader(reader, "LYYearStartDate", MxConstants.DATETIME_NULL)
		_lastPeriodStartDate = DataHelper.TryGetValueFromReader(reader, "LastPeriodStartDate", MxConstants.DATETIME_NULL)
		_lYLastPeriodStartDate = DataHelper.TryGetValueFromReader(reader, "LYLastPeriodStartDate", MxConstants.DATETIME_NULL)
		' Because Int32.MinValue is also Empty's marker, a column that really holds Int32.MinValue
		' cannot be told apart from one loaded with that last argument.
		_calendarWeekStartDayOfWeek = DataHelper.TryGetValueFromReader(reader, "CalendarWeekStartDayOfWeek", Int32.MinValue)
		_monthNo = DataHelper.TryGetValueFromReader(reader, "MonthNo", Int32.MinValue)
		_weekNo = DataHelper.TryGetValueFromReader(reader, "WeekNo", Int32.MinValue)
		' Close runs only after all thirteen values are read, so it never cuts loading short. With
		' closeAfterRead False, the caller still owns the reader and must close it.
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same key names that Items writes, so one instance's Items dictionary can be passed
	''' here. Nothing is closed afterward, unlike the reader overload.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_currentDate = DataHelper.TryGetValueFromDictionary(dictionary, "CurrentDate", MxConstants.DATETIME_NULL)
		_lYCurrentDate = DataHelper.TryGetValueFromDictionary(dictionary, "LYCurrentDate", MxConstants.DATETIME_NULL)
		_weekStartDate = DataHelper.TryGetValueFromDictionary(dictionary, "WeekStartDate", MxConstants.DATETIME_NULL)
		_lYWeekStartDate = DataHelper.TryGetValueFromDictionary(dictionary, "LYWeekStartDate", MxConstants.DATETIME_NULL)
		_periodStartDate = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodStartDate", MxConstants.DATETIME_NULL)
		_lYPeriodStartDate = DataHelper.TryGetValueFromDictionary(dictionary, "LYPeriodStartDate", MxConstants.DATETIME_NULL)
		_yearStartDate = DataHelper.TryGetValueFromDictionary(dictionary, "YearStartDate", MxConstants.DATETIME_NULL)
		_lYYearStartDate = DataHelper.TryGetValueFromDictionary(dictionary, "LYYearStartDate", MxConstants.DATETIME_NULL)
		_lastPeriodStartDate = DataHelper.TryGetValueFromDictionary(dictionary, "LastPeriodStartDate", MxConstants.DATETIME_NULL)
		_lYLastPeriodStartDate = DataHelper.TryGetValueFromDictionary(dictionary, "LYLastPeriodStartDate", MxConstants.DATETIME_NULL)
		_calendarWeekStartDayOfWeek = DataHelper.TryGetValueFromDictionary(dictionary, "CalendarWeekStartDayOfWeek", Int32.MinValue)
		_monthNo = DataHelper.TryGetValueFromDictionary(dictionary, "MonthNo", Int32.MinValue)
		_weekNo = DataHelper.TryGetValueFromDictionary(dictionary, "WeekNo", Int32.MinValue)
	End Sub

	#End Region

	#Region "Properties"

	Public Overridable Property CurrentDate As DateTime
		Get
			Return _currentDate
		End Get
		Set
			' Boxing a DateTime with CObj never gives Nothing, so the first and third clauses are
			' always False and the test reduces to Not _currentDate.Equals(value). Assigning
			' CurrentDate the value it already holds therefore keeps the cache and raises no
			' event.
			If (CObj(_currentDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _currentDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_currentDate) Is Nothing) Then
				_currentDate = value
				' The cache is cleared before handlers run, so a handler that reads Items here gets
				' the new value.
				' Without this, Items would keep returning the value that was cached before the
				' change.
				_items = Nothing
				OnPropertyChanged("CurrentDate")
			End If 
		End Set
	End Property

	Public Overridable Property LYCurrentDate As DateTime
		Get
			Return _lYCurrentDate
		End Get
		Set
			If (CObj(_lYCurrentDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _lYCurrentDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_lYCurrentDate) Is Nothing) Then
				_lYCurrentDate = value
				_items = Nothing
				OnPropertyChanged("LYCurrentDate")
			End If 
		End Set
	End Property

	Public Overridable Property WeekStartDate As DateTime
		Get
			Return _weekStartDate
		End Get
		Set
			If (CObj(_weekStartDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _weekStartDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_weekStartDate) Is Nothing) Then
				_weekStartDate = value
				_items = Nothing
				OnPropertyChanged("WeekStartDate")
			End If 
		End Set
	End Property

	Public Overridable Property LYWeekStartDate As DateTime
		Get
			Return _lYWeekStartDate
		End Get
		Set
			If (CObj(_lYWeekStartDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _lYWeekStartDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_lYWeekStartDate) Is Nothing) Then
				_lYWeekStartDate = value
				_items = Nothing
				OnPropertyChanged("LYWeekStartDate")
			End If 
		End Set
	End Property

	Public Overridable Property PeriodStartDate As DateTime
		Get
			Return _periodStartDate
		End Get
		Set
			If (CObj(_periodStartDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _periodStartDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_periodStartDate) Is Nothing) Then
				_periodStartDate = value
				_items = Nothing
				OnPropertyChanged("PeriodStartDate")
			End If 
		End Set
	End Property

	Public Overridable Property LYPeriodStartDate As DateTime
		Get
			Return _lYPeriodStartDate
		End Get
		Set
			If (CObj(_lYPeriodStartDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _lYPeriodStartDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_lYPeriodStartDate) Is Nothing) Then
				_lYPeriodStartDate = value
				_items = Nothing
				OnPropertyChanged("LYPeriodStartDate")
			End If 
		End Set
	End Property

	Public Overridable Property YearStartDate As DateTime
		Get
			Return _yearStartDate
		End Get
		Set
			If (CObj(_yearStartDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _yearStartDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_yearStartDate) Is Nothing) Then
				_yearStartDate = value
				_items = Nothing
				OnPropertyChanged("YearStartDate")
			End If 
		End Set
	End Property

	Public Overridable Property LYYearStartDate As DateTime
		Get
			Return _lYYearStartDate
		End Get
		Set
			If (CObj(_lYYearStartDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _lYYearStartDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_lYYearStartDate) Is Nothing) Then
				_lYYearStartDate = value
				_items = Nothing
				OnPropertyChanged("LYYearStartDate")
			End If 
		End Set
	End Property

	Public Overridable Property LastPeriodStartDate As DateTime
		Get
			Return _lastPeriodStartDate
		End Get
		Set
			If (CObj(_lastPeriodStartDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _lastPeriodStartDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_lastPeriodStartDate) Is Nothing) Then
				_lastPeriodStartDate = value
				_items = Nothing
				OnPropertyChanged("LastPeriodStartDate")
			End If 
		End Set
	End Property

	Public Overridable Property LYLastPeriodStartDate As DateTime
		Get
			Return _lYLastPeriodStartDate
		End Get
		Set
			If (CObj(_lYLastPeriodStartDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _lYLastPeriodStartDate.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_lYLastPeriodStartDate) Is Nothing) Then
				_lYLastPeriodStartDate = value
				_items = Nothing
				OnPropertyChanged("LYLastPeriodStartDate")
			End If 
		End Set
	End Property

	Public Overridable Property CalendarWeekStartDayOfWeek As Int32
		Get
			Return _calendarWeekStartDayOfWeek
		End Get
		Set
			' The same reduction holds for Int32 in the three integer setters. Setting MonthNo
			' from 3 to 3 does nothing, while 3 to 4 clears the cache and raises "MonthNo".
			If (CObj(_calendarWeekStartDayOfWeek) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _calendarWeekStartDayOfWeek.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_calendarWeekStartDayOfWeek) Is Nothing) Then
				_calendarWeekStartDayOfWeek = value
				_items = Nothing
				OnPropertyChanged("CalendarWeekStartDayOfWeek")
			End If 
		End Set
	End Property

	Public Overridable Property MonthNo As Int32
		Get
			Return _monthNo
		End Get
		Set
			If (CObj(_monthNo) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _monthNo.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_monthNo) Is Nothing) Then
				_monthNo = value
				_items = Nothing
				OnPropertyChanged("MonthNo")
			End If 
		End Set
	End Property

	Public Overridable Property WeekNo As Int32
		Get
			Return _weekNo
		End Get
		Set
			If (CObj(_weekNo) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
			   (Not CObj(value) Is Nothing AndAlso Not _weekNo.Equals(value)) OrElse _
			   (CObj(value) Is Nothing AndAlso Not CObj(_weekNo) Is Nothing) Then
				_weekNo = value
				_items = Nothing
				OnPropertyChanged("WeekNo")
			End If 
		End Set
	End Property

	#End Region

	''' <summary>
	''' XmlIgnore keeps XmlSerializer away from this property, since it cannot serialize a
	''' Dictionary, and the thirteen properties carry the same data.
	''' </summary>
	<XmlIgnoreAttribute()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Built only on the first read after construction or after a setter cleared the cache.
			' Later reads return the same dictionary object until the next change.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				' Each entry holds a boxed copy of the field, so editing the returned dictionary
				' does not change any property. A caller still holding an earlier dictionary keeps
				' the old values after a setter runs, because the setter drops the reference
				' instead of updating it.
				_items.Add("CurrentDate", _currentDate)
				_items.Add("LYCurrentDate", _lYCurrentDate)
				_items.Add("WeekStartDate", _weekStartDate)
				_items.Add("LYWeekStartDate", _lYWeekStartDate)
				_items.Add("PeriodStartDate", _periodStartDate)
				_items.Add("LYPeriodStartDate", _lYPeriodStartDate)
				_items.Add("YearStartDate", _yearStartDate)
				_items.Add("LYYearStartDate", _lYYearStartDate)
				_items.Add("LastPeriodStartDate", _lastPeriodStartDate)
				_items.Add("LYLastPeriodStartDate", _lYLastPeriodStartDate)
				_items.Add("CalendarWeekStartDayOfWeek", _calendarWeekStartDayOfWeek)
				_items.Add("MonthNo", _monthNo)
				_items.Add("WeekNo", _weekNo)
			End If
			Return _items
		End Get
	End Property

	''' <summary>
	''' Shared by all instances and threads; it stays Nothing until Empty is first read.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As SameStoreSalesReportDate
	Public Shared ReadOnly Property Empty As SameStoreSalesReportDate
		Get
			' The instance is filled in a local variable and stored in _empty only afterward, so
			' the shared field never points at a partly filled object.
			If _empty Is Nothing Then
				Dim instance As New SameStoreSalesReportDate
				With instance
					.CurrentDate = MxConstants.DATETIME_NULL
					.LYCurrentDate = MxConstants.DATETIME_NULL
					.WeekStartDate = MxConstants.DATETIME_NULL
					.LYWeekStartDate = MxConstants.DATETIME_NULL
					.PeriodStartDate = MxConstants.DATETIME_NULL
					.LYPeriodStartDate = MxConstants.DATETIME_NULL
					.YearStartDate = MxConstants.DATETIME_NULL
					.LYYearStartDate = MxConstants.DATETIME_NULL
					.LastPeriodStartDate = MxConstants.DATETIME_NULL
					.LYLastPeriodStartDate = MxConstants.DATETIME_NULL
					.CalendarWeekStartDayOfWeek = Int32.MinValue
					.MonthNo = Int32.MinValue
					.WeekNo = Int32.MinValue
				End With
				' The full barrier keeps the field writes made through the setters from being
				' moved after the assignment below. A thread that reads a non-Nothing _empty
				' therefore sees the filled values.
				System.Threading.Thread.MemoryBarrier()
				_empty = instance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection through reflection on each call, in the same order Items uses.
	''' GetProperty returns Nothing when no public property has the given name, so renaming a
	''' property without updating its string here adds Nothing to the collection rather than
	''' failing.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim info As New PropertyInfoCollection()
		Dim entityType As Type = GetType(SameStoreSalesReportDate)
		info.Add(entityType.GetProperty("CurrentDate"))
		info.Add(entityType.GetProperty("LYCurrentDate"))
		info.Add(entityType.GetProperty("WeekStartDate"))
		info.Add(entityType.GetProperty("LYWeekStartDate"))
		info.Add(entityType.GetProperty("PeriodStartDate"))
		info.Add(entityType.GetProperty("LYPeriodStartDate"))
		info.Add(entityType.GetProperty("YearStartDate"))
		info.Add(entityType.GetProperty("LYYearStartDate"))
		info.Add(entityType.GetProperty("LastPeriodStartDate"))
		info.Add(entityType.GetProperty("LYLastPeriodStartDate"))
		info.Add(entityType.GetProperty("CalendarWeekStartDayOfWeek"))
		info.Add(entityType.GetProperty("MonthNo"))
		info.Add(entityType.GetProperty("WeekNo"))
		Return info
	End Function

	''' <summary>
	''' Returns the same collection because each column the reader constructor reads carries its
	''' property's own name.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

End Class

End Namespace
