' Decides whether a given date falls on a recurring schedule and carries that schedule as a
' persistable business object. MatchesDate first rejects dates outside StartDate to EndDate, then
' dispatches on Frequency to one match routine, and each routine tests the distance from StartDate
' against Interval. The monthly and yearly routines share MatchesDayInWeekOfMonth for the day
' rule. Weekday lists are stored as '#'-separated text in DaysOfWeek and parsed on demand into the
' cached WeekDays array, while every setter clears the cached Items dictionary.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Text
Imports System.Data

<Serializable()> _
Public Class DatePattern
    Inherits MxBusinessObject

    Private _items As Dictionary(Of String, Object)

    Public Enum FrequencyType
        Daily
        Weekly
        Monthly
        Yearly
        Periodically
    End Enum

#Region "Defs for calculating if a date is matched by a pattern (Frequency)"

    Private _weekDays() As Integer
    ''' <summary>
    ''' Values are compared with CInt(DayOfWeek), so 0 is Sunday and 6 is Saturday; "1#3#5" parses
    ''' to {1,3,5}, which is Monday, Wednesday and Friday. Each piece must be an integer, otherwise
    ''' Integer.Parse throws. The parsed array is cached until DaysOfWeek changes.
    ''' </summary>
    Public Property WeekDays() As Integer()
        Get
            If _weekDays Is Nothing Then
                Dim temp() As String = DaysOfWeek.Split("#")
                Dim intDays(temp.Length - 1) As Integer
                For i As Integer = 0 To intDays.Length - 1
                    intDays(i) = Integer.Parse(temp(i))
                Next
                _weekDays = intDays
            End If
            Return _weekDays
        End Get
        Set(ByVal value() As Integer)
            ' Assigning DaysOfWeek last also clears _weekDays, so the next read re-parses the
            ' joined text; for example, {1,3} becomes "1#3".
            _weekDays = value
            Dim sb As New StringBuilder
            For Each wkday As Integer In _weekDays
                sb.AppendFormat("{0}{1}", IIf(sb.Length = 0, "", "#"), wkday)
            Next
            DaysOfWeek = sb.ToString
        End Set
    End Property

    ''' <summary>
    ''' First through Fourth are 0 to 3 and select days 7*n+1 to 7*n+7 of the month. Last is handled
    ''' separately, and Ignore (-1) gives days -6 to 0, which no date falls in.
    ''' </summary>
    Public Enum WeekInMonth
        Ignore = -1
        First
        Second
        Third
        Fourth
        Last
    End Enum

    ' We have to test whether the test date is equal to the matching storage (day of week)
    ' or whether it is equal to some fix date (for example 1st, 15th, 20th) or it is equal 
    ' to some n day of the month (First Monday of February,or Last Tuesday of May)
    ' First, validate that the test date is within the effective range of the pattern
    ' Second call specific function to pattern type match for the test
    Public Function MatchesDate(ByVal testDate As DateTime) As Boolean
        ' testDate keeps its time of day while both bounds are cut to midnight, so 09:00 on the
        ' EndDate day compares as later and is rejected.
        If testDate.CompareTo(StartDate.Date) < 0 OrElse testDate.CompareTo(EndDate.Date) > 0 Then Return False

        Select Case Frequency
            Case FrequencyType.Daily
                Return DailyMatch(testDate)

            Case FrequencyType.Monthly
                Return MonthlyMatch(testDate)

            Case FrequencyType.Weekly
                Return WeeklyMatch(testDate)

            Case FrequencyType.Yearly
                Return YearlyMatch(testDate)

            Case FrequencyType.Periodically
                Return PeriodicallyMatch(testDate)

            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Interval must be nonzero, because integer Mod by zero throws. With Interval 3 the matches
    ''' are days 0, 3 and 6 after StartDate. Days truncates, so a time of day on testDate does not
    ''' shift the result.
    ''' </summary>
    Private Function DailyMatch(ByVal testDate As DateTime) As Boolean
        ' Diff MOD interval = 0
        Return (testDate - StartDate.Date).Days Mod Interval = 0
    End Function

    ''' <summary>
    ''' Counts whole months regardless of the day. For example, start month 3 and test month 7 of
    ''' the same year differ by 4, which matches for Interval 2 or 4 but not for 3.
    ''' </summary>
    Private Function MonthlyMatch(ByVal testDate As DateTime) As Boolean
        ' ((testYear * 12 + testMonth) - (startYear * 12 + startMonth)) MOD interval = 0
        If (testDate.Year * 12 + testDate.Month - (StartDate.Year * 12 + StartDate.Month)) Mod Interval <> 0 Then Return False

        Return MatchesDayInWeekOfMonth(testDate)
    End Function

    ''' <summary>
    ''' Weeks are seven-day blocks counted from StartDate, not calendar weeks. With Interval 2, days
    ''' 0-6 and 14-20 qualify while days 7-13 do not, and the weekday must still be listed in
    ''' WeekDays.
    ''' </summary>
    Private Function WeeklyMatch(ByVal testDate As DateTime) As Boolean
        ' Diff(in days) DIV 7 MOD interval = 0 AND dow is in weekdays array
        If ((testDate - StartDate.Date).Days \ 7) Mod Interval <> 0 Then Return False

        Return Array.IndexOf(WeekDays, CInt(testDate.DayOfWeek)) > -1
    End Function

    ''' <summary>
    ''' DateMonth is a month number from 1 to 12. With Interval 2, only every second year from
    ''' StartDate's year is considered, and within that year only that month.
    ''' </summary>
    Private Function YearlyMatch(ByVal testDate As DateTime) As Boolean
        Dim testYear As Integer = testDate.Year

        ' (testYear-startYear) mod interval = 0
        If (testYear - StartDate.Year) Mod Interval <> 0 Then Return False

        ' testMonth = DateMonth
        If testDate.Month <> DateMonth Then Return False

        Return MatchesDayInWeekOfMonth(testDate)
    End Function

    ''' <summary>
    ''' Every Interval days from StartDate, for Occurences occurrences when a count is set.
    ''' </summary>
    Private Function PeriodicallyMatch(ByVal testDate As DateTime) As Boolean
        ' days \ Interval is the zero-based occurrence number. With Interval 10 and Occurences 3,
        ' days 0, 10 and 20 match but day 30 (occurrence 3) does not. An Occurences value of 0 or
        ' less, including the Integer.MinValue reader default, sets no limit.
        Dim days As Integer = (testDate - StartDate.Date).Days
        Return days Mod Interval = 0 AndAlso (Occurences <= 0 OrElse days \ Interval < Occurences)
    End Function

    ''' <summary>
    ''' Any MonthDay other than Integer.MaxValue or -1 is compared as an exact day number, so the
    ''' Integer.MinValue default matches no day.
    ''' </summary>
    Private Function MatchesDayInWeekOfMonth(ByVal testDate As DateTime) As Boolean
        ' First, if MonthDay=Integer.MaxValue, test if Day=LastDayOfMonth
        If MonthDay = Integer.MaxValue Then
            ' DaysInMonth accounts for leap years, so in a 29-day February only day 29 matches.
            Return testDate.Day = DateTime.DaysInMonth(testDate.Year, testDate.Month)
        End If

        ' Second, if MonthDay <> -1 test only if Day=MonthDay
        If MonthDay <> -1 Then Return testDate.Day = MonthDay

        ' Third, test if the test date's weekday is in the array of weekdays and if the week of the month matches the pattern's Offset.
        If Array.IndexOf(WeekDays, CInt(testDate.DayOfWeek)) = -1 Then Return False

        ' In a 31-day month, day 25 gives 6 and matches, while day 24 gives 7 and does not.
        If OffSet = WeekInMonth.Last Then
            'For last weekday, check if less than 7 days from end of month
            Return DateTime.DaysInMonth(testDate.Year, testDate.Month) - testDate.Day < 7
        Else
            ' For Second (1) this accepts days 8 through 14, the only span that holds the second
            ' occurrence of each weekday.
            Return testDate.Day >= CInt(OffSet) * 7 + 1 AndAlso testDate.Day < (CInt(OffSet) + 1) * 7 + 1
        End If
    End Function

#End Region

    Private _datePatternID As Long
    ''' <summary>
    ''' These setters store the value without an equality check and raise no notification; each one
    ''' clears the Items cache.
    ''' </summary>
    Public Property DatePatternID() As Long
        Get
            Return _datePatternID
        End Get
        Set(ByVal Value As Long)
            _datePatternID = Value
            _items = Nothing
        End Set
    End Property

    Private _frequency As FrequencyType
    Public Property Frequency() As FrequencyType
        Get
            Return _frequency
        End Get
        Set(ByVal Value As FrequencyType)
            _frequency = Value
            _items = Nothing
        End Set
    End Property

    Private _interval As Integer
    Public Property Interval() As Integer
        Get
            Return _interval
        End Get
        Set(ByVal Value As Integer)
            _interval = Value
            _items = Nothing
        End Set
    End Property

    Private _offSet As WeekInMonth
    Public Property OffSet() As WeekInMonth
        Get
            Return _offSet
        End Get
        Set(ByVal Value As WeekInMonth)
            _offSet = Value
            _items = Nothing
        End Set
    End Property

    Private _monthDay As Integer
    Public Property MonthDay() As Integer
        Get
            Return _monthDay
        End Get
        Set(ByVal Value As Integer)
            _monthDay = Value
            _items = Nothing
        End Set
    End Property

    Private _dateMonth As Integer
    Public Property DateMonth() As Integer
        Get
            Return _dateMonth
        End Get
        Set(ByVal Value As Integer)
            _dateMonth = Value
            _items = Nothing
        End Set
    End Property

    Private _occurences As Integer
    Public Property Occurences() As Integer
        Get
            Return _occurences
        End Get
        Set(ByVal Value As Integer)
            _occurences = Value
            _items = Nothing
        End Set
    End Property

    Private _startDate As DateTime
    Public Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal Value As DateTime)
            _startDate = Value
            _items = Nothing
        End Set
    End Property

    Private _endDate As DateTime
    Public Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal Value As DateTime)
            _endDate = Value
            _items = Nothing
        End Set
    End Property

    Private _daysOfWeek As String
    Public Property DaysOfWeek() As String
        Get
            Return _daysOfWeek
        End Get
        Set(ByVal Value As String)
            ' Clearing _weekDays forces WeekDays to re-parse this text on its next read.
            _daysOfWeek = Value
            _weekDays = Nothing
            _items = Nothing
        End Set
    End Property

#Region "Constructor(s)"

    Public Sub New()
    End Sub

    Public Sub New(ByVal datePatternID As Long, ByVal frequency As FrequencyType, ByVal interval As Integer, ByVal offSet As WeekInMonth, ByVal monthDay As Integer, ByVal dateMonth As Integer, ByVal occurences As Integer, ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal daysOfWeek As String)
        _datePatternID = datePatternID
        _frequency = frequency
        _interval = interval
        _offSet = offSet
        _monthDay = monthDay
        _dateMonth = dateMonth
        _occurences = occurences
        _startDate = startDate
        _endDate = endDate
        _daysOfWeek = daysOfWeek
    End Sub

    ''' <summary>
    ''' Missing values fall back to Daily, First, Integer.MinValue and MxConstants.DATETIME_NULL.
    ''' The reader is closed unless closeAfterRead is False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _datePatternID = MxDataUtility.TryGetValueFromReader(reader, "DatePatternID", Long.MinValue)
        _frequency = MxDataUtility.TryGetValueFromReader(reader, "Frequency", DatePattern.FrequencyType.Daily)
        _interval = MxDataUtility.TryGetValueFromReader(reader, "Interval", Integer.MinValue)
        _offSet = MxDataUtility.TryGetValueFromReader(reader, "OffSet", DatePattern.WeekInMonth.First)
        _monthDay = MxDataUtility.TryGetValueFromReader(reader, "MonthDay", Integer.MinValue)
        _dateMonth = MxDataUtility.TryGetValueFromReader(reader, "DateMonth", Integer.MinValue)
        _occurences = MxDataUtility.TryGetValueFromReader(reader, "Occurences", Integer.MinValue)
        _startDate = MxDataUtility.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
        _daysOfWeek = MxDataUtility.TryGetValueFromReader(reader, "DaysOfWeek", CStr(Nothing))
        If closeAfterRead Then reader.Close()
    End Sub
    'Constructor from a dictionary
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Uses the same fallbacks as the reader constructor, except that DaysOfWeek becomes
        ' String.Empty instead of Nothing.
        _datePatternID = MxDataUtility.TryGetValueFromDictionary(dictionary, "DatePatternID", Long.MinValue)
        _frequency = MxDataUtility.TryGetValueFromDictionary(dictionary, "Frequency", DatePattern.FrequencyType.Daily)
        _interval = MxDataUtility.TryGetValueFromDictionary(dictionary, "Interval", Integer.MinValue)
        _offSet = MxDataUtility.TryGetValueFromDictionary(dictionary, "OffSet", DatePattern.WeekInMonth.First)
        _monthDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "MonthDay", Integer.MinValue)
        _dateMonth = MxDataUtility.TryGetValueFromDictionary(dictionary, "DateMonth", Integer.MinValue)
        _occurences = MxDataUtility.TryGetValueFromDictionary(dictionary, "Occurences", Integer.MinValue)
        _startDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _daysOfWeek = MxDataUtility.TryGetValueFromDictionary(dictionary, "DaysOfWeek", String.Empty)
    End Sub


#End Region

    ''' <summary>
    ''' Built from the fields on its first read and returned as the cached instance until a setter
    ''' clears it. Excluded from XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("DatePatternID", _datePatternID)
                _items.Add("Frequency", _frequency)
                _items.Add("Interval", _interval)
                _items.Add("OffSet", _offSet)
                _items.Add("MonthDay", _monthDay)
                _items.Add("DateMonth", _dateMonth)
                _items.Add("Occurences", _occurences)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("DaysOfWeek", _daysOfWeek)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As DatePattern
    ''' <summary>
    ''' One lazily created shared sentinel, so every caller gets the same instance. Its values go
    ''' through the setters, which also clear its Items cache.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Empty() As DatePattern
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New DatePattern()
                With emptyInstance
                    .DatePatternID = Long.MinValue
                    .Frequency = FrequencyType.Daily
                    .Interval = Integer.MinValue
                    .OffSet = WeekInMonth.First
                    .MonthDay = Integer.MinValue
                    .DateMonth = Integer.MinValue
                    .Occurences = Integer.MinValue
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .DaysOfWeek = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

End Class
