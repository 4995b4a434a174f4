''' <summary>
''' Holds one time-of-day period of an adjustment type: a start and end minute within a day, plus
''' scale and fixed values for an amount and for a count. MinuteStart and MinuteEnd are the stored
''' form. StartTime and EndTime convert them to and from DateTime values on a fixed day, and
''' AmountScaleChange presents AmountScale as an offset from 1. Objects are built from values, an
''' IDataReader, an IDictionary or another instance. Items caches a name-to-value dictionary that
''' every setter clears, and Empty returns one shared default instance.
''' </summary>
<Serializable()> Public Class ForecastAdjustmentTypePeriod
    Inherits MxBusinessObject

#Region " Members "
    Private _forecastAdjustmentTypePeriodID As Int32
    Private _forecastAdjustmentTypeID As Int32
    ''' <summary>
    ''' The defaults 0 and 1440 span one whole day, since 1440 minutes are 24 hours. The reader
    ''' constructor, the dictionary constructor and Empty use the same pair.
    ''' </summary>
    Private _minuteStart As Int32 = 0
    Private _minuteEnd As Int32 = 1440
    Private _amountScale As Double = 1
    Private _amountFixed As Decimal = 0
    Private _countScale As Double = 1
    Private _countFixed As Int32 = 0

#End Region

#Region " Properties "
    ''' <summary>
    ''' Turns a minute count into a DateTime on one fixed calendar day, keeping only hours and
    ''' minutes: 570 gives 09:30. TimeSpan.Hours drops whole days, so 1440 gives 00:00 and 1500
    ''' gives 01:00. A negative count gives negative hours, which the DateTime constructor rejects
    ''' with ArgumentOutOfRangeException.
    ''' </summary>
    Private Function GetTimeFromMinutes(ByVal minutes As Int32) As DateTime
        Dim ts As TimeSpan = TimeSpan.FromMinutes(minutes)
        Return New DateTime(2000, 1, 1, ts.Hours, ts.Minutes, 0)
    End Function

    Public Property StartTime As DateTime
        Get
            Return GetTimeFromMinutes(MinuteStart)
        End Get
        Set(value As DateTime)
            ' Seconds and the date part are discarded: 14:45:30 stores 840 + 45 = 885.
            MinuteStart = (value.Hour*60) + value.Minute
        End Set
    End Property

    Public Property EndTime As DateTime
        Get
            Return GetTimeFromMinutes(MinuteEnd)
        End Get
        Set(value As DateTime)
            MinuteEnd = (value.Hour*60) + value.Minute
            ' Midnight is stored as 1440 rather than 0, so a period can end at the close of the
            ' day and still lie after its start. EndTime reads 1440 back as 00:00, and assigning
            ' that value again restores 1440.
            If MinuteEnd = 0 Then MinuteEnd = 1440
        End Set
    End Property

    ''' <summary>
    ''' AmountScale 0.8 reads as -0.2. The setter routes through AmountScale, so the Items cache is
    ''' cleared.
    ''' </summary>
    Public Property AmountScaleChange As Double
        Get
            Return AmountScale - 1
        End Get
        Set(ByVal value As Double)
            AmountScale = value + 1
        End Set
    End Property

    Public Property ForecastAdjustmentTypePeriodID() As Int32
        Get
            Return _forecastAdjustmentTypePeriodID
        End Get
        Set(ByVal value As Int32)
            _forecastAdjustmentTypePeriodID = value
            ' Resetting _items forces Items to rebuild from the current fields on its next read;
            ' every setter here does this.
            _items = Nothing
        End Set
    End Property

    Public Property ForecastAdjustmentTypeID() As Int32
        Get
            Return _forecastAdjustmentTypeID
        End Get
        Set(ByVal value As Int32)
            _forecastAdjustmentTypeID = value
            _items = Nothing
        End Set
    End Property

    Public Property MinuteStart() As Int32
        Get
            Return _minuteStart
        End Get
        Set(ByVal value As Int32)
            _minuteStart = value
            _items = Nothing
        End Set
    End Property

    Public Property MinuteEnd() As Int32
        Get
            Return _minuteEnd
        End Get
        Set(ByVal value As Int32)
            _minuteEnd = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountScale() As Double
        Get
            Return _amountScale
        End Get
        Set(ByVal value As Double)
            _amountScale = value
            _items = Nothing
        End Set
    End Property

    Public Property AmountFixed() As Decimal
        Get
            Return _amountFixed
        End Get
        Set(ByVal value As Decimal)
            _amountFixed = value
            _items = Nothing
        End Set
    End Property

    Public Property CountScale() As Double
        Get
            Return _countScale
        End Get
        Set(ByVal value As Double)
            _countScale = value
            _items = Nothing
        End Set
    End Property

    Public Property CountFixed() As Int32
        Get
            Return _countFixed
        End Get
        Set(ByVal value As Int32)
            _countFixed = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Stores the arguments as given. Unlike the EndTime setter, a minuteEnd of 0 stays 0 here.
    ''' </summary>
    Public Sub New( _
                ByVal forecastAdjustmentTypePeriodID As Int32, _
                ByVal forecastAdjustmentTypeID As Int32, _
                ByVal minuteStart As Int32, _
                ByVal minuteEnd As Int32, _
                ByVal amountScale As Double, _
                ByVal amountFixed As Decimal, _
                ByVal countScale As Double, _
                ByVal countFixed As Int32)
        _forecastAdjustmentTypePeriodID = forecastAdjustmentTypePeriodID
        _forecastAdjustmentTypeID = forecastAdjustmentTypeID
        _minuteStart = minuteStart
        _minuteEnd = minuteEnd
        _amountScale = amountScale
        _amountFixed = amountFixed
        _countScale = countScale
        _countFixed = countFixed
    End Sub
    ''' <summary>
    ''' Passes Int32.MinValue as the default for both ids, 0 and 1440 for the minutes, 1 for scales
    ''' and 0 for fixed values. With closeAfterRead True the reader is closed after this single
    ''' object is filled, so pass False to keep reading rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _forecastAdjustmentTypePeriodID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ForecastAdjustmentTypePeriodID", Int32.MinValue)
        _forecastAdjustmentTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ForecastAdjustmentTypeID", Int32.MinValue)
        _minuteStart = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "MinuteStart", 0)
        _minuteEnd = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "MinuteEnd", 1440)
        _amountScale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AmountScale", 1)
        _amountFixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountFixed", 0)
        _countScale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Double)(reader, "CountScale", 1)
        _countFixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CountFixed", 0)
        If closeAfterRead Then reader.Close()
    End Sub
    ''' <summary>
    ''' Uses the same key names that Items writes, with the same defaults as the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _forecastAdjustmentTypePeriodID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ForecastAdjustmentTypePeriodID", Int32.MinValue)
        _forecastAdjustmentTypeID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ForecastAdjustmentTypeID", Int32.MinValue)
        _minuteStart = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "MinuteStart", 0)
        _minuteEnd = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "MinuteEnd", 1440)
        _amountScale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AmountScale", 1)
        _amountFixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountFixed", 0)
        _countScale = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "CountScale", 1)
        _countFixed = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CountFixed", 0)
    End Sub
    ''' <summary>
    ''' Copies through the properties, each of which clears _items. A Nothing source throws
    ''' NullReferenceException at the first assignment.
    ''' </summary>
    Public Sub New(ByVal source As ForecastAdjustmentTypePeriod)
        ForecastAdjustmentTypePeriodID = source.ForecastAdjustmentTypePeriodID
        ForecastAdjustmentTypeID = source.ForecastAdjustmentTypeID
        MinuteStart = source.MinuteStart
        MinuteEnd = source.MinuteEnd
        AmountScale = source.AmountScale
        AmountFixed = source.AmountFixed
        CountScale = source.CountScale
        CountFixed = source.CountFixed
    End Sub

#End Region

#Region " Overrides "

#Region " Items "
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Values are captured when the dictionary is first built. Because value types are
            ' boxed, edits to the dictionary do not reach the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastAdjustmentTypePeriodID", _forecastAdjustmentTypePeriodID)
                _items.Add("ForecastAdjustmentTypeID", _forecastAdjustmentTypeID)
                _items.Add("MinuteStart", _minuteStart)
                _items.Add("MinuteEnd", _minuteEnd)
                _items.Add("AmountScale", _amountScale)
                _items.Add("AmountFixed", _amountFixed)
                _items.Add("CountScale", _countScale)
                _items.Add("CountFixed", _countFixed)
            End If
            Return _items
        End Get
    End Property

#End Region

#End Region

#Region " Empty "
    Private Shared _empty As ForecastAdjustmentTypePeriod
    ''' <summary>
    ''' Created on first access and then shared by every caller, so changing a property on the
    ''' returned object changes Empty for all later readers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ForecastAdjustmentTypePeriod
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastAdjustmentTypePeriod()
                With emptyInstance
                    .ForecastAdjustmentTypePeriodID = Int32.MinValue
                    .ForecastAdjustmentTypeID = Int32.MinValue
                    .MinuteStart = 0
                    .MinuteEnd = 1440
                    .AmountScale = 1
                    .AmountFixed = 0
                    .CountScale = 1
                    .CountFixed = 0
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

End Class
