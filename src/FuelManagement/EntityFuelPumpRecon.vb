' Holds one fuel pump reconciliation row for an entity and pump on a business day: meter, test and
' sales figures, expected, actual and manual readings, daily and month-to-date variance, the
' reading times, a status flag and two reading event IDs. An instance is filled in one of three
' ways: from constructor arguments, from the current row of an IDataReader, or from an IDictionary
' that uses the same column names, with a fixed fallback for each field. Each setter assigns,
' drops the cached Items dictionary and raises OnPropertyChanged only when the value differs, so
' Items is rebuilt from the current fields the next time it is read. PropertyInformation lists the
' twenty properties in a fixed order. EntityFuelPumpReconList builds its items from every row of a
' reader, then uses that list of properties to expose the loaded items as a data reader again.
Option Strict On
Option Explicit On

Imports Brinofen
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace FuelManagement
    ''' <summary>
    ''' The twenty backing fields are the state shared by the properties, the constructors, Items
    ''' and Empty. The same string names link the column reads, the dictionary keys, the Items keys
    ''' and the reflection lookups in PropertyInformation, so renaming a property means changing its
    ''' name in all of those places.
    ''' </summary>
    <System.Serializable()> _
    Public Class EntityFuelPumpRecon
        Inherits Common.Domain.EntityBase

#Region " Public Properties "
        'var name='EntityFuelPumpReconID' var type='Nullable(Of Long)' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityFuelPumpReconID As System.Nullable(Of Long)
        ''' <summary>
        ''' This is the only nullable property; Nothing means the row has no reconciliation ID yet,
        ''' and it is also the fallback that the reader and dictionary constructors use.
        ''' </summary>
        Public Overridable Property EntityFuelPumpReconID() As System.Nullable(Of Long)
            Get
                Return _entityFuelPumpReconID
            End Get
            Set(ByVal value As System.Nullable(Of Long))
                ' Checks the three ways a nullable can change: Nothing to a value, a value to
                ' Nothing, or two values that differ. For example, old Nothing and new 5 passes
                ' the first clause, and old 5 and new 5 makes all three False, so no event is
                ' raised. Old Nothing and new Nothing makes the <> comparison yield Nothing, which
                ' If treats as False.
                If (Not _entityFuelPumpReconID.HasValue AndAlso value.HasValue) OrElse (_entityFuelPumpReconID.HasValue AndAlso Not value.HasValue) OrElse _entityFuelPumpReconID <> value Then
                    _entityFuelPumpReconID = value
                    ' Clearing the cache here keeps Items in step with the fields; without it
                    ' Items would go on returning the values from before this change.
                    _items = Nothing
                    OnPropertyChanged("EntityFuelPumpReconID")
                End If
            End Set
        End Property
        'var name='EntityID' var type='Long' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                ' CObj boxes the Long, and a boxed value is never Nothing, so only the middle
                ' clause can be True and the outcome rests on Equals. Setting 7 over 7 does
                ' nothing; setting 8 over 7 assigns, clears _items and notifies. Every
                ' non-nullable setter below follows the same pattern.
                If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property
        'var name='EntityPumpID' var type='Long' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityPumpID As Long
        Public Overridable Property EntityPumpID() As Long
            Get
                Return _entityPumpID
            End Get
            Set(ByVal value As Long)
                ' This uses the same Equals-driven test as EntityID, so writing back the current
                ' pump ID neither clears the cache nor notifies.
                If (CObj(_entityPumpID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityPumpID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityPumpID) IsNot Nothing) Then
                    _entityPumpID = value
                    _items = Nothing
                    OnPropertyChanged("EntityPumpID")
                End If
            End Set
        End Property
        'var name='BusinessDay' var type='DateTime' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _businessDay As DateTime
        Public Overridable Property BusinessDay() As DateTime
            Get
                Return _businessDay
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks only, so two values for the same tick count are
                ' equal even if their Kind differs, and no change is raised.
                If (CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _businessDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing) Then
                    _businessDay = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property
        'var name='CalendarDate' var type='DateTime' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _calendarDate As DateTime
        Public Overridable Property CalendarDate() As DateTime
            Get
                Return _calendarDate
            End Get
            Set(ByVal value As DateTime)
                If (CObj(_calendarDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _calendarDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_calendarDate) IsNot Nothing) Then
                    _calendarDate = value
                    _items = Nothing
                    OnPropertyChanged("CalendarDate")
                End If
            End Set
        End Property
        'var name='OpeningMeter' var type='Double' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _openingMeter As Double
        ''' <summary>
        ''' Double.Equals treats NaN as equal to NaN, and 0.0 as equal to -0.0. So rewriting NaN, or
        ''' swapping the sign of zero, raises no change and keeps the cached Items.
        ''' </summary>
        Public Overridable Property OpeningMeter() As Double
            Get
                Return _openingMeter
            End Get
            Set(ByVal value As Double)
                If (CObj(_openingMeter) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _openingMeter.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_openingMeter) IsNot Nothing) Then
                    _openingMeter = value
                    _items = Nothing
                    OnPropertyChanged("OpeningMeter")
                End If
            End Set
        End Property
        'var name='PumpTest' var type='Double' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _pumpTest As Double
        Public Overridable Property PumpTest() As Double
            Get
                Return _pumpTest
            End Get
            Set(ByVal value As Double)
                If (CObj(_pumpTest) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _pumpTest.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pumpTest) IsNot Nothing) Then
                    _pumpTest = value
                    _items = Nothing
                    OnPropertyChanged("PumpTest")
                End If
            End Set
        End Property
        'var name='Sold' var type='Double' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sold As Double
        Public Overridable Property Sold() As Double
            Get
                Return _sold
            End Get
            Set(ByVal value As Double)
                If (CObj(_sold) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _sold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sold) IsNot Nothing) Then
                    _sold = value
                    _items = Nothing
                    OnPropertyChanged("Sold")
                End If
            End Set
        End Property
        'var name='TillSales' var type='Double' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _tillSales As Double
        Public Overridable Property TillSales() As Double
            Get
                Return _tillSales
            End Get
            Set(ByVal value As Double)
                If (CObj(_tillSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _tillSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tillSales) IsNot Nothing) Then
                    _tillSales = value
                    _items = Nothing
                    OnPropertyChanged("TillSales")
                End If
            End Set
        End Property
        'var name='ExpectedReading' var type='Double' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _expectedReading As Double
        Public Overridable Property ExpectedReading() As Double
            Get
                Return _expectedReading
            End Get
            Set(ByVal value As Double)
                If (CObj(_expectedReading) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _expectedReading.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_expectedReading) IsNot Nothing) Then
                    _expectedReading = value
                    _items = Nothing
                    OnPropertyChanged("ExpectedReading")
                End If
            End Set
        End Property
        'var name='ActualReading' var type='Double' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _actualReading As Double
        Public Overridable Property ActualReading() As Double
            Get
                Return _actualReading
            End Get
            Set(ByVal value As Double)
                If (CObj(_actualReading) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _actualReading.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_actualReading) IsNot Nothing) Then
                    _actualReading = value
                    _items = Nothing
                    OnPropertyChanged("ActualReading")
                End If
            End Set
        End Property
        'var name='Variance' var type='Double' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _variance As Double
        ''' <summary>
        ''' Variance is stored as given; no code here derives it from the readings, so whoever sets
        ''' ExpectedReading or ActualReading must set this as well.
        ''' </summary>
        Public Overridable Property Variance() As Double
            Get
                Return _variance
            End Get
            Set(ByVal value As Double)
                If (CObj(_variance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _variance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_variance) IsNot Nothing) Then
                    _variance = value
                    _items = Nothing
                    OnPropertyChanged("Variance")
                End If
            End Set
        End Property
        'var name='VarianceMTD' var type='Double' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _varianceMTD As Double
        ''' <summary>
        ''' Like Variance, this month-to-date figure is only stored and compared, never computed in
        ''' this class.
        ''' </summary>
        Public Overridable Property VarianceMTD() As Double
            Get
                Return _varianceMTD
            End Get
            Set(ByVal value As Double)
                If (CObj(_varianceMTD) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _varianceMTD.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_varianceMTD) IsNot Nothing) Then
                    _varianceMTD = value
                    _items = Nothing
                    OnPropertyChanged("VarianceMTD")
                End If
            End Set
        End Property
        'var name='ManualReading' var type='Double' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _manualReading As Double
        Public Overridable Property ManualReading() As Double
            Get
                Return _manualReading
            End Get
            Set(ByVal value As Double)
                If (CObj(_manualReading) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _manualReading.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_manualReading) IsNot Nothing) Then
                    _manualReading = value
                    _items = Nothing
                    OnPropertyChanged("ManualReading")
                End If
            End Set
        End Property
        'var name='OpeningReadingTime' var type='DateTime' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _openingReadingTime As DateTime
        Public Overridable Property OpeningReadingTime() As DateTime
            Get
                Return _openingReadingTime
            End Get
            Set(ByVal value As DateTime)
                If (CObj(_openingReadingTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _openingReadingTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_openingReadingTime) IsNot Nothing) Then
                    _openingReadingTime = value
                    _items = Nothing
                    OnPropertyChanged("OpeningReadingTime")
                End If
            End Set
        End Property
        'var name='LastReadingTime' var type='DateTime' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastReadingTime As DateTime
        Public Overridable Property LastReadingTime() As DateTime
            Get
                Return _lastReadingTime
            End Get
            Set(ByVal value As DateTime)
                If (CObj(_lastReadingTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _lastReadingTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lastReadingTime) IsNot Nothing) Then
                    _lastReadingTime = value
                    _items = Nothing
                    OnPropertyChanged("LastReadingTime")
                End If
            End Set
        End Property
        'var name='ManualReadingTime' var type='DateTime' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _manualReadingTime As DateTime
        Public Overridable Property ManualReadingTime() As DateTime
            Get
                Return _manualReadingTime
            End Get
            Set(ByVal value As DateTime)
                If (CObj(_manualReadingTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _manualReadingTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_manualReadingTime) IsNot Nothing) Then
                    _manualReadingTime = value
                    _items = Nothing
                    OnPropertyChanged("ManualReadingTime")
                End If
            End Set
        End Property
        'var name='Status' var type='Boolean' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _status As Boolean
        ''' <summary>
        ''' Because this is a Boolean, only a flip between True and False gets past the Equals test
        ''' and notifies.
        ''' </summary>
        Public Overridable Property Status() As Boolean
            Get
                Return _status
            End Get
            Set(ByVal value As Boolean)
                If (CObj(_status) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_status) IsNot Nothing) Then
                    _status = value
                    _items = Nothing
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property
        'var name='ReadingEventID' var type='Long' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _readingEventID As Long
        Public Overridable Property ReadingEventID() As Long
            Get
                Return _readingEventID
            End Get
            Set(ByVal value As Long)
                ' This uses the same boxing test as EntityID: only a different Long value assigns,
                ' clears the cache and notifies.
                If (CObj(_readingEventID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _readingEventID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_readingEventID) IsNot Nothing) Then
                    _readingEventID = value
                    _items = Nothing
                    OnPropertyChanged("ReadingEventID")
                End If
            End Set
        End Property
        'var name='ManualReadingEventID' var type='Long' lang=vb
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _manualReadingEventID As Long
        Public Overridable Property ManualReadingEventID() As Long
            Get
                Return _manualReadingEventID
            End Get
            Set(ByVal value As Long)
                If (CObj(_manualReadingEventID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _manualReadingEventID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_manualReadingEventID) IsNot Nothing) Then
                    _manualReadingEventID = value
                    _items = Nothing
                    OnPropertyChanged("ManualReadingEventID")
                End If
            End Set
        End Property
#End Region 'Public Properties

#Region " Constructors "

        ''' <summary>
        ''' Leaves every field at its type default: Nothing for the ID, 0 for Long and Double, False
        ''' for Status. So the measures start at 0, not at the Double.MinValue fallback that the
        ''' reader, dictionary and Empty paths use.
        ''' </summary>
        Public Sub New()
        End Sub 'New

        ''' <summary>
        ''' Writes the fields directly rather than through the setters, so building an instance this
        ''' way raises no OnPropertyChanged calls. _items is still Nothing at this point, so Items
        ''' will reflect these values.
        ''' </summary>
        Public Sub New(ByVal entityFuelPumpReconID As System.Nullable(Of Long), ByVal entityID As Long, ByVal entityPumpID As Long, ByVal businessDay As DateTime, ByVal calendarDate As DateTime, ByVal openingMeter As Double, ByVal pumpTest As Double, ByVal sold As Double, ByVal tillSales As Double, ByVal expectedReading As Double, ByVal actualReading As Double, ByVal variance As Double, ByVal varianceMTD As Double, ByVal manualReading As Double, ByVal openingReadingTime As DateTime, ByVal lastReadingTime As DateTime, ByVal manualReadingTime As DateTime, ByVal status As Boolean, ByVal readingEventID As Long, ByVal manualReadingEventID As Long)
            _entityFuelPumpReconID = entityFuelPumpReconID
            _entityID = entityID
            _entityPumpID = entityPumpID
            _businessDay = businessDay
            _calendarDate = calendarDate
            _openingMeter = openingMeter
            _pumpTest = pumpTest
            _sold = sold
            _tillSales = tillSales
            _expectedReading = expectedReading
            _actualReading = actualReading
            _variance = variance
            _varianceMTD = varianceMTD
            _manualReading = manualReading
            _openingReadingTime = openingReadingTime
            _lastReadingTime = lastReadingTime
            _manualReadingTime = manualReadingTime
            _status = status
            _readingEventID = readingEventID
            _manualReadingEventID = manualReadingEventID
        End Sub 'New

        ''' <summary>
        ''' This convenience overload closes the reader after taking its current row, so it suits a
        ''' reader that holds a single record.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the reader's current row and never calls Read itself, so the caller must have
        ''' positioned the reader first. Fields are written directly, so no change events fire while
        ''' loading.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each read passes a fallback as the third argument: Nothing for this ID, 0 for the
            ' Long columns, Double.MinValue for the measures, MxConstants.DATETIME_NULL for the
            ' dates and False for Status.
            _entityFuelPumpReconID = MxDataUtility.TryGetValueFromReader(reader, "EntityFuelPumpReconID", CType(Nothing, System.Nullable(Of Long)))
            _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", CType(0, Long))
            _entityPumpID = MxDataUtility.TryGetValueFromReader(reader, "EntityPumpID", CType(0, Long))
            _businessDay = MxDataUtility.TryGetValueFromReader(reader, "BusinessDay", CDate(MxConstants.DATETIME_NULL))
            _calendarDate = MxDataUtility.TryGetValueFromReader(reader, "CalendarDate", CDate(MxConstants.DATETIME_NULL))
            ' Double.MinValue is the same value Empty assigns to the measures, so a measure that
            ' falls back here matches the one in Empty.
            _openingMeter = MxDataUtility.TryGetValueFromReader(reader, "OpeningMeter", Double.MinValue)
            _pumpTest = MxDataUtility.TryGetValueFromReader(reader, "PumpTest", Double.MinValue)
            _sold = MxDataUtility.TryGetValueFromReader(reader, "Sold", Double.MinValue)
            _tillSales = MxDataUtility.TryGetValueFromReader(reader, "TillSales", Double.MinValue)
            _expectedReading = MxDataUtility.TryGetValueFromReader(reader, "ExpectedReading", Double.MinValue)
            _actualReading = MxDataUtility.TryGetValueFromReader(reader, "ActualReading", Double.MinValue)
            _variance = MxDataUtility.TryGetValueFromReader(reader, "Variance", Double.MinValue)
            _varianceMTD = MxDataUtility.TryGetValueFromReader(reader, "VarianceMTD", Double.MinValue)
            _manualReading = MxDataUtility.TryGetValueFromReader(reader, "ManualReading", Double.MinValue)
            _openingReadingTime = MxDataUtility.TryGetValueFromReader(reader, "OpeningReadingTime", CDate(MxConstants.DATETIME_NULL))
            _lastReadingTime = MxDataUtility.TryGetValueFromReader(reader, "LastReadingTime", CDate(MxConstants.DATETIME_NULL))
            _manualReadingTime = MxDataUtility.TryGetValueFromReader(reader, "ManualReadingTime", CDate(MxConstants.DATETIME_NULL))
            ' CType(0, Boolean) is False, so False is the fallback for Status.
            _status = MxDataUtility.TryGetValueFromReader(reader, "Status", CType(0, Boolean))
            _readingEventID = MxDataUtility.TryGetValueFromReader(reader, "ReadingEventID", CType(0, Long))
            _manualReadingEventID = MxDataUtility.TryGetValueFromReader(reader, "ManualReadingEventID", CType(0, Long))
            ' Closing is optional so that a caller taking several rows, as EntityFuelPumpReconList
            ' does, can keep the reader open between items.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses the same names and fallbacks as the reader constructor, and the same keys that
        ''' Items writes. Like the other constructors, it writes fields directly and raises no
        ''' change events.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _entityFuelPumpReconID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityFuelPumpReconID", CType(Nothing, System.Nullable(Of Long)))
            _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", CType(0, Long))
            _entityPumpID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityPumpID", CType(0, Long))
            _businessDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "BusinessDay", CDate(MxConstants.DATETIME_NULL))
            _calendarDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "CalendarDate", CDate(MxConstants.DATETIME_NULL))
            _openingMeter = MxDataUtility.TryGetValueFromDictionary(dictionary, "OpeningMeter", Double.MinValue)
            _pumpTest = MxDataUtility.TryGetValueFromDictionary(dictionary, "PumpTest", Double.MinValue)
            _sold = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sold", Double.MinValue)
            _tillSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "TillSales", Double.MinValue)
            _expectedReading = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExpectedReading", Double.MinValue)
            _actualReading = MxDataUtility.TryGetValueFromDictionary(dictionary, "ActualReading", Double.MinValue)
            _variance = MxDataUtility.TryGetValueFromDictionary(dictionary, "Variance", Double.MinValue)
            _varianceMTD = MxDataUtility.TryGetValueFromDictionary(dictionary, "VarianceMTD", Double.MinValue)
            _manualReading = MxDataUtility.TryGetValueFromDictionary(dictionary, "ManualReading", Double.MinValue)
            _openingReadingTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "OpeningReadingTime", CDate(MxConstants.DATETIME_NULL))
            _lastReadingTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "LastReadingTime", CDate(MxConstants.DATETIME_NULL))
            _manualReadingTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "ManualReadingTime", CDate(MxConstants.DATETIME_NULL))
            _status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", CType(0, Boolean))
            _readingEventID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ReadingEventID", CType(0, Long))
            _manualReadingEventID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ManualReadingEventID", CType(0, Long))
        End Sub

#End Region 'Constructors

#Region " Public Methods "

        ''' <summary>
        ''' Cache behind Items; Nothing means it must be rebuilt, and every setter resets it when a
        ''' value actually changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML serialization; the properties alone
        ''' carry the data.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built on the first read after construction or after any real change through a
                ' setter. The twenty keys are all distinct, so none of the Add calls can hit a
                ' duplicate key.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' The nullable ID is boxed as it stands, so when it is Nothing the entry holds
                    ' Nothing rather than a number.
                    _items.Add("EntityFuelPumpReconID", _entityFuelPumpReconID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("EntityPumpID", _entityPumpID)
                    _items.Add("BusinessDay", _businessDay)
                    _items.Add("CalendarDate", _calendarDate)
                    _items.Add("OpeningMeter", _openingMeter)
                    _items.Add("PumpTest", _pumpTest)
                    _items.Add("Sold", _sold)
                    _items.Add("TillSales", _tillSales)
                    _items.Add("ExpectedReading", _expectedReading)
                    _items.Add("ActualReading", _actualReading)
                    _items.Add("Variance", _variance)
                    _items.Add("VarianceMTD", _varianceMTD)
                    _items.Add("ManualReading", _manualReading)
                    _items.Add("OpeningReadingTime", _openingReadingTime)
                    _items.Add("LastReadingTime", _lastReadingTime)
                    _items.Add("ManualReadingTime", _manualReadingTime)
                    _items.Add("Status", _status)
                    _items.Add("ReadingEventID", _readingEventID)
                    _items.Add("ManualReadingEventID", _manualReadingEventID)
                End If
                ' Repeated reads with no change in between return the same dictionary instance
                ' rather than a fresh one.
                Return _items
            End Get
        End Property


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As EntityFuelPumpRecon
        ''' <summary>
        ''' A single shared instance whose fields hold the fallback values, built on first use.
        ''' Because it is shared, any change made through it is seen by every later caller of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As EntityFuelPumpRecon
            Get
                ' Only the first call constructs and fills the instance; later calls return it
                ' unchanged.
                If _empty Is Nothing Then
                    _empty = New EntityFuelPumpRecon()
                    With _empty
                        ' Assigning Nothing to the nullable ID over its starting Nothing fails all
                        ' three clauses of its setter, so no change is raised.
                        .EntityFuelPumpReconID = Nothing
                        ' Assigning Nothing to a Long gives 0, which equals the starting field
                        ' value, so this and the other Long lines below leave the fields as they
                        ' were and raise nothing.
                        .EntityID = Nothing
                        .EntityPumpID = Nothing
                        ' The dates go through their setters and are assigned only if
                        ' DATETIME_NULL differs from the field's starting value.
                        .BusinessDay = MxConstants.DATETIME_NULL
                        .CalendarDate = MxConstants.DATETIME_NULL
                        ' The new instance starts its measures at 0, so setting Double.MinValue
                        ' does count as a change: each of these lines assigns, clears _items and
                        ' calls OnPropertyChanged.
                        .OpeningMeter = Double.MinValue
                        .PumpTest = Double.MinValue
                        .Sold = Double.MinValue
                        .TillSales = Double.MinValue
                        .ExpectedReading = Double.MinValue
                        .ActualReading = Double.MinValue
                        .Variance = Double.MinValue
                        .VarianceMTD = Double.MinValue
                        .ManualReading = Double.MinValue
                        .OpeningReadingTime = MxConstants.DATETIME_NULL
                        .LastReadingTime = MxConstants.DATETIME_NULL
                        .ManualReadingTime = MxConstants.DATETIME_NULL
                        ' Nothing converts to False for a Boolean, which matches the starting
                        ' value, so Status is not changed.
                        .Status = Nothing
                        .ReadingEventID = Nothing
                        .ManualReadingEventID = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on every call, with the properties in the same order as their
        ''' declarations and the Items keys. GetProperty returns Nothing when a name no longer
        ''' matches a public property, so a renamed property must be renamed here too.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim coll As New PropertyInfoCollection
            Dim myType As Type = GetType(EntityFuelPumpRecon)
            With coll
                .Add(myType.GetProperty("EntityFuelPumpReconID"))
                .Add(myType.GetProperty("EntityID"))
                .Add(myType.GetProperty("EntityPumpID"))
                .Add(myType.GetProperty("BusinessDay"))
                .Add(myType.GetProperty("CalendarDate"))
                .Add(myType.GetProperty("OpeningMeter"))
                .Add(myType.GetProperty("PumpTest"))
                .Add(myType.GetProperty("Sold"))
                .Add(myType.GetProperty("TillSales"))
                .Add(myType.GetProperty("ExpectedReading"))
                .Add(myType.GetProperty("ActualReading"))
                .Add(myType.GetProperty("Variance"))
                .Add(myType.GetProperty("VarianceMTD"))
                .Add(myType.GetProperty("ManualReading"))
                .Add(myType.GetProperty("OpeningReadingTime"))
                .Add(myType.GetProperty("LastReadingTime"))
                .Add(myType.GetProperty("ManualReadingTime"))
                .Add(myType.GetProperty("Status"))
                .Add(myType.GetProperty("ReadingEventID"))
                .Add(myType.GetProperty("ManualReadingEventID"))
            End With
            Return coll
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns exactly what PropertyInformation builds; CreateReader takes its property
            ' list from here.
            Return PropertyInformation()
        End Function

#End Region 'Public Methods

    End Class

    ''' <summary>
    ''' A List of EntityFuelPumpRecon that can be filled from every row of a data reader, and turned
    ''' back into a base-typed list or a reader over its items.
    ''' </summary>
    <System.Serializable()> _
    Public Class EntityFuelPumpReconList
        Inherits System.Collections.Generic.List(Of EntityFuelPumpRecon)

#Region " Constructors "

        ''' <summary>
        ''' Starts an empty list with no reader involved.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' This convenience overload closes the reader once all rows have been read.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each row becomes one new entity, added in the order the reader returns the rows.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Dim item As EntityFuelPumpRecon
            ' Read advances before each item is built, so an empty result set leaves the list
            ' empty. Each item is built with closeAfterRead False, because closing inside the loop
            ' would end the read after the first row.
            Do While reader.Read()
                item = New EntityFuelPumpRecon(reader, False)
                MyBase.Add(item)
            Loop
            ' IsClosed is checked first so a reader that is already closed is not closed again.
            ' With closeAfterRead False, the reader stays open and closing it is left to the
            ' caller.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' ToArray copies the element references into an array, then a new List of EntityBase is
        ''' built from it. The new list is separate from this one, but it holds the same entity
        ''' objects, so changes to an item show through both.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray)
        End Function


        ''' <summary>
        ''' Passes this list and the ordered property list from ReaderPropertyInformation to
        ''' MxBusinessObjectDataReader. The reader therefore works over this list's items, with the
        ''' properties in that fixed order.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityFuelPumpRecon)
            Return New MxBusinessObjectDataReader(Of EntityFuelPumpRecon)(Me, EntityFuelPumpRecon.ReaderPropertyInformation)
        End Function

#End Region 'Public Methods

    End Class 'EntityFuelPumpReconList

End Namespace
