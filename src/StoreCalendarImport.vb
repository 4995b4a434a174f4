''' <summary>
''' Holds one imported store-calendar week row (calendar, fiscal year, week, quarter and month
''' periods, sequence) and checks it before import. Values come in through the reader, dictionary,
''' field-by-field or copy constructors, or through the property setters. Each setter that changes a
''' value drops the cached Items dictionary and raises PropertyChanged. The class's own handler for
''' that event then clears the validation state, so the next IsValid read runs Validate again.
''' Validate applies the built-in field, range and week-length rules first, and consults an external
''' validator only when all of those pass.
''' </summary>
<Serializable()> Public Class StoreCalendarImport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable
    ''' <summary>
    ''' Holds the last computed validity; it is only meaningful once _hasBeenValidated is True,
    ''' which is why IsValid checks that flag first.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Validate appends to this list and never clears it. Only PropertyChangedHandler empties it,
    ''' so errors stay in step with the single cached validation run.
    ''' </summary>
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    ''' <summary>
    ''' Cache flag for IsValid. It is set at the end of Validate and reset by
    ''' PropertyChangedHandler, so each change triggers one fresh run.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False       
    Private _recordNumber As Integer
    Private _recordImported As Boolean = False    
    ''' <summary>
    ''' Starts True. It is only changed by whoever sets FieldCountCorrect, and nothing in this class
    ''' reads it.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Backing fields for the ten import columns. The constructors assign them directly, while the
    ''' public setters wrap them with change detection.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _calendar As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fiscalYear As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekPeriodNo As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekStartDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekEndDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekPeriodName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _quarterNo As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _monthPeriodName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _monthPeriodNo As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sequence As Integer
    ''' <summary>
    ''' Lazily built name-to-value map returned by Items. Every setter sets it to Nothing so the
    ''' next read rebuilds it from the current fields.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Any property change invalidates the cached result and its error list together, so IsValid
    ''' cannot report a stale answer for edited data.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal Value As Boolean)
            _fieldCountCorrect = Value
        End Set
    End Property

#Region " GetEntityID "
    ''' <summary>
    ''' The record carries no numeric entity key, so the interface method always returns an empty
    ''' Nullable.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' Builds a one-line label from four fields, in the form "Calendar: A | FiscalYear: B |
    ''' WeekPeriodNo: 3 | WeekEndDate: &lt;date&gt;". The date uses the current culture's default
    ''' Date formatting.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim sb As New Text.StringBuilder

            sb.Append(String.Format("Calendar: {0} | ", Me.Calendar))
            sb.Append(String.Format("FiscalYear: {0} | ", Me.FiscalYear))
            sb.Append(String.Format("WeekPeriodNo: {0} | ", Me.WeekPeriodNo))
            sb.Append(String.Format("WeekEndDate: {0}", Me.WeekEndDate))

            Return sb.ToString
        End Get
    End Property

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal Value As Boolean)
            _recordImported = Value
        End Set
    End Property


    ''' <summary>
    ''' The getter hands back a new empty dictionary on every call, and the setter discards its
    ''' value, so translations never persist on this record.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal Value As Generic.Dictionary(Of String, String))

        End Set
    End Property

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal Value As Integer)
            _recordNumber = Value
        End Set
    End Property

    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal Value As IValidator)
            _validator = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs Validate only when no cached result exists. Reading IsValid twice with no change in
    ''' between validates once and returns the same value.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Returns the list as it stands without validating. The list is only filled after IsValid has
    ''' triggered Validate, so read IsValid first.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get

            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Checks every rule without stopping early, so one record can collect several errors at once.
    ''' Each message is prefixed with RecordNumber, for example "Import Record #12: Missing
    ''' Calendar".
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        ' VB string = treats Nothing and "" as equal, so both a Nothing and an empty calendar fail
        ' here.
        If _calendar = String.Empty Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Calendar", RecordNumber)))
        End If
        If _fiscalYear = String.Empty Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Fiscal Year", RecordNumber)))
        End If
        ' For an Integer, comparing with Nothing compares with 0. A week number of 0 adds this
        ' error and the range error below, giving two messages.
        If _weekPeriodNo = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Week Period No", RecordNumber)))
        End If
        ' Accepts 1 to 366. The Int32.MinValue default used by the reader and dictionary
        ' constructors is not 0, so it fails only here, as "Invalid" rather than "Missing".
        If _weekPeriodNo < 1 OrElse _weekPeriodNo > 366 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Week Period No, must be greater than 0 and less than 367", RecordNumber)))
        End If
        ' For a Date, Nothing means Date.MinValue. Only that exact value counts as missing here.
        If _weekStartDate = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Week Start Date", RecordNumber)))
        End If
        If _weekEndDate = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Week End Date", RecordNumber)))
        End If
        ' Nothing and "" compare equal with VB string =, so an empty name is reported as missing,
        ' just as an absent one is.
        If _weekPeriodName = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Week Period Name", RecordNumber)))
        End If
        If _quarterNo = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Quarter No", RecordNumber)))
        End If
        ' Quarters run 1 to 4. A value of 0 produces both the missing and the invalid message.
        If _quarterNo < 1 OrElse _quarterNo > 4 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Quarter No, must be greater than 0 and less than 5", RecordNumber)))
        End If
        If _monthPeriodName = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Month Period Name", RecordNumber)))
        End If
        If _monthPeriodNo = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Month Period No", RecordNumber)))
        End If
        ' Accepts month periods 1 to 13. For example, 13 passes and 14 fails.
        If _monthPeriodNo < 1 OrElse _monthPeriodNo > 13 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Month Period No, must be greater than 0 and less than 14", RecordNumber)))
        End If
        ' Only 0 counts as a missing sequence. Any other value, including Int32.MinValue, passes,
        ' because the sequence has no range check.
        If _sequence = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Sequence No", RecordNumber)))
        End If

        ' When the end is on or before the start, the exact-six-days check below fails as well, so
        ' this case always yields two errors.
        If _weekEndDate <= _weekStartDate Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Week End date must be after Week Start date ", RecordNumber)))
        End If
        ' The comparison covers the whole DateTime, time of day included. A start at midnight
        ' needs an end at midnight six days later; an end at 23:59 that same day fails.
        If _weekStartDate.AddDays(6) <> _weekEndDate Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Week End date must be Week Start date + 6 days ", RecordNumber)))
        End If
        ' The external validator runs only after every built-in rule passes. Its Boolean then
        ' replaces _isValid, and it adds nothing to _validationErrors here.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If
        ' The flag is set even when the record is invalid, so the errors gathered above are not
        ' added again on later reads.
        _hasBeenValidated = True
    End Sub

#Region " Properties "

    Public Overridable Property Calendar() As String
        Get
            Return _calendar
        End Get
        Set(ByVal value As String)
            ' This Nothing-aware comparison raises a change only when the value really differs.
            ' Nothing to "" counts as a change, while assigning the same text does not.
            If (_calendar Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _calendar.Equals(value)) OrElse (value Is Nothing AndAlso _calendar IsNot Nothing) Then
                _calendar = value
                ' Any real change invalidates the Items snapshot so it is rebuilt with the new
                ' value.
                _items = Nothing
                OnPropertyChanged("Calendar")
            End If
        End Set
    End Property

    Public Overridable Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            If (_fiscalYear Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _fiscalYear.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalYear IsNot Nothing) Then
                _fiscalYear = value
                _items = Nothing
                OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property

    Public Overridable Property WeekPeriodNo() As Integer
        Get
            Return _weekPeriodNo
        End Get
        Set(ByVal value As Integer)
            ' Boxing an Integer never yields Nothing, so in practice only the Equals test decides.
            ' Assigning the current number raises no change event.
            If (CObj(_weekPeriodNo) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _weekPeriodNo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weekPeriodNo) IsNot Nothing) Then
                _weekPeriodNo = value
                _items = Nothing
                OnPropertyChanged("WeekPeriodNo")
            End If
        End Set
    End Property

    Public Overridable Property WeekStartDate() As Date
        Get
            Return _weekStartDate
        End Get
        Set(ByVal value As Date)
            ' A boxed Date is never Nothing either, so only Equals matters, and that compares the
            ' full date and time.
            If (CObj(_weekStartDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _weekStartDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weekStartDate) IsNot Nothing) Then
                _weekStartDate = value
                _items = Nothing
                OnPropertyChanged("WeekStartDate")
            End If
        End Set
    End Property

    Public Overridable Property WeekEndDate() As Date
        Get
            Return _weekEndDate
        End Get
        Set(ByVal value As Date)
            If (CObj(_weekEndDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _weekEndDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weekEndDate) IsNot Nothing) Then
                _weekEndDate = value
                _items = Nothing
                OnPropertyChanged("WeekEndDate")
            End If
        End Set
    End Property

    Public Overridable Property WeekPeriodName() As String
        Get
            Return _weekPeriodName
        End Get
        Set(ByVal value As String)
            If (_weekPeriodName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _weekPeriodName.Equals(value)) OrElse (value Is Nothing AndAlso _weekPeriodName IsNot Nothing) Then
                _weekPeriodName = value
                _items = Nothing
                OnPropertyChanged("WeekPeriodName")
            End If
        End Set
    End Property

    Public Overridable Property QuarterNo() As Integer
        Get
            Return _quarterNo
        End Get
        Set(ByVal value As Integer)
            If (CObj(_quarterNo) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _quarterNo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quarterNo) IsNot Nothing) Then
                _quarterNo = value
                _items = Nothing
                OnPropertyChanged("QuarterNo")
            End If
        End Set
    End Property

    Public Overridable Property MonthPeriodName() As String
        Get
            Return _monthPeriodName
        End Get
        Set(ByVal value As String)
            If (_monthPeriodName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _monthPeriodName.Equals(value)) OrElse (value Is Nothing AndAlso _monthPeriodName IsNot Nothing) Then
                _monthPeriodName = value
                _items = Nothing
                OnPropertyChanged("MonthPeriodName")
            End If
        End Set
    End Property

    Public Overridable Property MonthPeriodNo() As Integer
        Get
            Return _monthPeriodNo
        End Get
        Set(ByVal value As Integer)
            If (CObj(_monthPeriodNo) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _monthPeriodNo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_monthPeriodNo) IsNot Nothing) Then
                _monthPeriodNo = value
                _items = Nothing
                OnPropertyChanged("MonthPeriodNo")
            End If
        End Set
    End Property

    Public Overridable Property Sequence() As Integer
        Get
            Return _sequence
        End Get
        Set(ByVal value As Integer)
            If (CObj(_sequence) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _sequence.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sequence) IsNot Nothing) Then
                _sequence = value
                _items = Nothing
                OnPropertyChanged("Sequence")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no PropertyChanged is raised. The record starts unvalidated,
    ''' and the first IsValid read runs Validate.
    ''' </summary>
    Public Sub New(ByVal calendar As String, ByVal fiscalYear As String, ByVal weekPeriodNo As Integer, ByVal weekStartDate As Date, ByVal weekEndDate As Date, ByVal weekPeriodName As String, ByVal quarterNo As Integer, ByVal monthPeriodName As String, ByVal monthPeriodNo As Integer, ByVal sequence As Integer)
        Me._calendar = calendar
        Me._fiscalYear = fiscalYear
        Me._weekPeriodNo = weekPeriodNo
        Me._weekStartDate = weekStartDate
        Me._weekEndDate = weekEndDate
        Me._weekPeriodName = weekPeriodName
        Me._quarterNo = quarterNo
        Me._monthPeriodName = monthPeriodName
        Me._monthPeriodNo = monthPeriodNo
        Me._sequence = sequence

    End Sub

    ''' <summary>
    ''' Convenience overload that closes the reader after reading the one row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row by column name. Absent columns fall back to Nothing for strings,
    ''' Int32.MinValue for integers and MxConstants.DATETIME_NULL for dates, and Validate treats
    ''' each of these as shown in its own checks.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Me._calendar = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Calendar", Nothing)
        Me._fiscalYear = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
        Me._weekPeriodNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "WeekPeriodNo", Int32.MinValue)
        Me._weekStartDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "WeekStartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._weekEndDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "WeekEndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._weekPeriodName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "WeekPeriodName", Nothing)
        Me._quarterNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "QuarterNo", Int32.MinValue)
        Me._monthPeriodName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "MonthPeriodName", Nothing)
        Me._monthPeriodNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "MonthPeriodNo", Int32.MinValue)
        Me._sequence = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Sequence", Int32.MinValue)

        ' Pass False to keep the reader open, for example when the caller goes on to read further
        ' rows or result sets.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Same mapping as the reader constructor, except that absent string keys default to
    ''' String.Empty instead of Nothing. Validate's = tests treat the two the same.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        Me._calendar = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Calendar", String.Empty)
        Me._fiscalYear = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        Me._weekPeriodNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeekPeriodNo", Int32.MinValue)
        Me._weekStartDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeekStartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._weekEndDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeekEndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._weekPeriodName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeekPeriodName", String.Empty)
        Me._quarterNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "QuarterNo", Int32.MinValue)
        Me._monthPeriodName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "MonthPeriodName", String.Empty)
        Me._monthPeriodNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "MonthPeriodNo", Int32.MinValue)
        Me._sequence = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Sequence", Int32.MinValue)

    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each differing value raises PropertyChanged.
    ''' RecordNumber, validator and import flags are not copied.
    ''' </summary>
    Public Sub New(ByVal source As StoreCalendarImport)

        Me.Calendar = source.Calendar
        Me.FiscalYear = source.FiscalYear
        Me.WeekPeriodNo = source.WeekPeriodNo
        Me.WeekStartDate = source.WeekStartDate
        Me.WeekEndDate = source.WeekEndDate
        Me.WeekPeriodName = source.WeekPeriodName
        Me.QuarterNo = source.QuarterNo
        Me.MonthPeriodName = source.MonthPeriodName
        Me.MonthPeriodNo = source.MonthPeriodNo
        Me.Sequence = source.Sequence

    End Sub

#End Region

    ''' <summary>
    ''' Keys and order follow PropertyInformation. The values are a snapshot of the fields at build
    ''' time, refreshed only after a setter clears _items.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then

                _items = New Generic.Dictionary(Of String, Object)

                _items.Add("Calendar", _calendar)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("WeekPeriodNo", _weekPeriodNo)
                _items.Add("WeekStartDate", _weekStartDate)
                _items.Add("WeekEndDate", _weekEndDate)
                _items.Add("WeekPeriodName", _weekPeriodName)
                _items.Add("QuarterNo", _quarterNo)
                _items.Add("MonthPeriodName", _monthPeriodName)
                _items.Add("MonthPeriodNo", _monthPeriodNo)
                _items.Add("Sequence", _sequence)
            End If
            Return _items
        End Get
    End Property

#Region " Empty "
    ''' <summary>
    ''' Backing store for the shared Empty instance, created on first access and returned
    ''' thereafter.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As StoreCalendarImport

    ''' <summary>
    ''' Builds one shared record holding the sentinel defaults: String.Empty for strings,
    ''' Int32.MinValue for integers and DATETIME_NULL for dates. Every caller receives that same
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As StoreCalendarImport
        Get
            If _empty Is Nothing Then
                _empty = New StoreCalendarImport
                With _empty
                    .Calendar = String.Empty
                    .FiscalYear = String.Empty
                    .WeekPeriodNo = Int32.MinValue
                    .WeekStartDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .WeekEndDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .WeekPeriodName = String.Empty
                    .QuarterNo = Int32.MinValue
                    .MonthPeriodName = String.Empty
                    .MonthPeriodNo = Int32.MinValue
                    .Sequence = Int32.MinValue
                End With
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region " Property Info "
    ''' <summary>
    ''' Lists the ten column properties in the same order as Items and the constructors, for callers
    ''' that map columns by reflection.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim propertyInfoList As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(StoreCalendarImport)


        ' Immutable Properties 
        propertyInfoList.Add(t.GetProperty("Calendar"))
        propertyInfoList.Add(t.GetProperty("FiscalYear"))
        propertyInfoList.Add(t.GetProperty("WeekPeriodNo"))
        propertyInfoList.Add(t.GetProperty("WeekStartDate"))
        propertyInfoList.Add(t.GetProperty("WeekEndDate"))
        propertyInfoList.Add(t.GetProperty("WeekPeriodName"))
        propertyInfoList.Add(t.GetProperty("QuarterNo"))
        propertyInfoList.Add(t.GetProperty("MonthPeriodName"))
        propertyInfoList.Add(t.GetProperty("MonthPeriodNo"))
        propertyInfoList.Add(t.GetProperty("Sequence"))
        Return propertyInfoList
    End Function

    ''' <summary>
    ''' Reader mapping uses exactly the same property list as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class
