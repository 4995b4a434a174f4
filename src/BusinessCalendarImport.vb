' Holds one imported business calendar record and checks it before import. The record holds a
' fiscal year, week, month and quarter period numbers and names, week start and end dates, and a
' sequence. Records are built from explicit values, a data reader, a dictionary or another
' instance, and the reader and dictionary paths pass fixed fallback values to the lookup helpers.
' IsValid runs Validate lazily and caches the verdict, and Validate adds one message per failed
' rule to ValidationErrors, then defers to an optional external validator. A setter that changes a
' value drops the cached Items dictionary and raises PropertyChanged, whose handler clears the
' verdict and the messages so the next IsValid read starts fresh.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class BusinessCalendarImport
    Inherits EntityBase
    Implements IImportable

    ''' <summary>
    ''' Only meaningful after Validate has run; callers should read it through IsValid, which
    ''' guarantees that.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Gathers one MxEvent per failed rule; it is emptied only by PropertyChangedHandler and never
    ''' by Validate.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional extra check, consulted only when every built-in rule has already passed.
    ''' </summary>
    Private _validator As IValidator

#Region "Validation"
    ''' <summary>
    ''' Guards the lazy call in IsValid; any property change that raises PropertyChanged sets it
    ''' back to False.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False

    ''' <summary>
    ''' Runs every rule without stopping at the first failure, so one record can collect several
    ''' messages, each prefixed with its RecordNumber.
    ''' </summary>
    Private Sub Validate()

        _isValid = True

        If FiscalYear = String.Empty Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Fiscal Year", RecordNumber)))
        End If

        ' A week period number of 0 fails both this check and the range check below, giving two
        ' messages. Integer.MinValue, the fallback used by the reader and dictionary constructors,
        ' fails only the range check.
        If WeekPeriodNo = 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Week Period No", RecordNumber)))
        End If
        ' Accepts 1 through 366 inclusive.
        If WeekPeriodNo < 1 OrElse WeekPeriodNo > 366 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Week Period No, must be greater than 0 and less than 367", RecordNumber)))
        End If

        ' Nothing for a Date is the type's default value, so this catches a date that was never
        ' assigned.
        If WeekStartDate = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Week Start Date", RecordNumber)))
        End If
        If WeekEndDate = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Week End Date", RecordNumber)))
        End If

        If WeekPeriodName = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Week Period Name", RecordNumber)))
        End If

        ' A quarter number of 0 yields two messages, as with the week period number; values from 1
        ' to 4 pass.
        If QuarterNo = 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Quarter No", RecordNumber)))
        End If
        If QuarterNo < 1 OrElse QuarterNo > 4 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Quarter No, must be greater than 0 and less than 5", RecordNumber)))
        End If

        If MonthPeriodName = Nothing Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Month Period Name", RecordNumber)))
        End If

        If MonthPeriodNo = 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Month Period No", RecordNumber)))
        End If
        ' Accepts 1 through 13 inclusive, so a thirteenth period is allowed.
        If MonthPeriodNo < 1 OrElse MonthPeriodNo > 13 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Invalid Month Period No, must be greater than 0 and less than 14", RecordNumber)))
        End If

        If Sequence = 0 Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Sequence No", RecordNumber)))
        End If

        ' Fails for equal dates as well as for an end that falls before the start.
        If WeekEndDate <= WeekStartDate Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Week End date must be after Week Start date ", RecordNumber)))
        End If
        ' The comparison is exact to the tick. A start at midnight plus six days must equal the
        ' end exactly, so an end carrying a later time of day on the sixth day still fails.
        If WeekStartDate.AddDays(6) <> WeekEndDate Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Week End date must be Week Start date + 6 days ", RecordNumber)))
        End If


        ' The external verdict replaces the built-in one only when all built-in rules passed, so
        ' the external validator is never called for a record already marked invalid.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        ' Results are cached, so later IsValid calls return the stored answer until a property changes.
        ' Validate never clears ValidationErrors itself; if it ran again without a reset, the same
        ' errors would be added twice.
        _hasBeenValidated = True

    End Sub

    ''' <summary>
    ''' The first read runs Validate, and later reads return the cached result until a setter
    ''' reports a change.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal Value As IValidator)
            _validator = Value
        End Set
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Handles the PropertyChanged event raised by each changing setter. Clearing both the flag and
    ''' the messages here lets Validate append without duplicating messages. Constructors that write
    ''' backing fields directly raise no event.
    ''' </summary>
    Private Sub PropertyChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PropertyChanged
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub


    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Starts True and is only stored here, for whoever parses the record to set.
    ''' </summary>
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

#Region "IEntity Implementation"

#Region "Not Implemented"
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function
#End Region

#End Region

#Region "IImportable"

    ''' <summary>
    ''' Builds a readable key from three fields, for example "FiscalYear: X | WeekPeriodNo: 5 |
    ''' WeekEndDate: ...". The date is formatted by String.Format under the current culture.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim id As New System.Text.StringBuilder

            id.Append(String.Format("FiscalYear: {0} | ", FiscalYear))
            id.Append(String.Format("WeekPeriodNo: {0} | ", WeekPeriodNo))
            id.Append(String.Format("WeekEndDate: {0}", WeekEndDate))
            Return id.ToString
        End Get
    End Property

    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts False; nothing in this class sets it.
    ''' </summary>
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

#End Region

#Region "Not Implemented"

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New System.Collections.Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))

        End Set
    End Property

#End Region

#Region "Fields"
    Private _recordNumber As Integer
    ''' <summary>
    ''' Used only in validation messages and left out of Items and the copy constructor. Its setter
    ''' raises no PropertyChanged, so changing it does not refresh cached messages that carry the
    ''' old number.
    ''' </summary>
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    Private _fiscalYear As String
    Public Overridable Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the condition covers three cases: Nothing to a
            ' value, a value to a different value, and a value to Nothing. The first case
            ' short-circuits before Equals could be called on Nothing.
            If _fiscalYear Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _fiscalYear.Equals(value) OrElse value Is Nothing AndAlso _fiscalYear IsNot Nothing Then
                _fiscalYear = value
                ' Dropping the cache makes Items rebuild from the new field values on its next
                ' read.
                _items = Nothing
                OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property

    Private _weekPeriodNo As Integer
    Public Overridable Property WeekPeriodNo() As Integer
        Get
            Return _weekPeriodNo
        End Get
        Set(ByVal value As Integer)
            ' A boxed Integer is never Nothing, so only the middle clause can be true, and the
            ' setter acts only when the new value differs.
            If CObj(_weekPeriodNo) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _weekPeriodNo.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_weekPeriodNo) IsNot Nothing Then
                _weekPeriodNo = value
                _items = Nothing
                OnPropertyChanged("WeekPeriodNo")
            End If
        End Set
    End Property

    Private _weekStartDate As Date
    Public Overridable Property WeekStartDate() As System.DateTime
        Get
            Return _weekStartDate
        End Get
        Set(ByVal value As System.DateTime)
            ' Same pattern as the integer setters: a boxed Date is never Nothing, so only a
            ' differing value takes effect.
            If CObj(_weekStartDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _weekStartDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_weekStartDate) IsNot Nothing Then
                _weekStartDate = value
                _items = Nothing
                OnPropertyChanged("WeekStartDate")
            End If
        End Set
    End Property

    Private _weekEndDate As Date
    Public Overridable Property WeekEndDate() As System.DateTime
        Get
            Return _weekEndDate
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_weekEndDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _weekEndDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_weekEndDate) IsNot Nothing Then
                _weekEndDate = value
                _items = Nothing
                OnPropertyChanged("WeekEndDate")
            End If
        End Set
    End Property

    Private _weekPeriodName As String
    Public Overridable Property WeekPeriodName() As String
        Get
            Return _weekPeriodName
        End Get
        Set(ByVal value As String)
            If _weekPeriodName Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _weekPeriodName.Equals(value) OrElse value Is Nothing AndAlso _weekPeriodName IsNot Nothing Then
                _weekPeriodName = value
                _items = Nothing
                OnPropertyChanged("WeekPeriodName")
            End If
        End Set
    End Property

    Private _quarterNo As Integer
    Public Overridable Property QuarterNo() As Integer
        Get
            Return _quarterNo
        End Get
        Set(ByVal value As Integer)
            If CObj(_quarterNo) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _quarterNo.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_quarterNo) IsNot Nothing Then
                _quarterNo = value
                _items = Nothing
                OnPropertyChanged("QuarterNo")
            End If
        End Set
    End Property

    Private _monthPeriodName As String
    Public Overridable Property MonthPeriodName() As String
        Get
            Return _monthPeriodName
        End Get
        Set(ByVal value As String)
            If _monthPeriodName Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _monthPeriodName.Equals(value) OrElse value Is Nothing AndAlso _monthPeriodName IsNot Nothing Then
                _monthPeriodName = value
                _items = Nothing
                OnPropertyChanged("MonthPeriodName")
            End If
        End Set
    End Property

    Private _monthPeriodNo As Integer
    Public Overridable Property MonthPeriodNo() As Integer
        Get
            Return _monthPeriodNo
        End Get
        Set(ByVal value As Integer)
            If CObj(_monthPeriodNo) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _monthPeriodNo.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_monthPeriodNo) IsNot Nothing Then
                _monthPeriodNo = value
                _items = Nothing
                OnPropertyChanged("MonthPeriodNo")
            End If
        End Set
    End Property

    Private _sequence As Integer
    Public Overridable Property Sequence() As Integer
        Get
            Return _sequence
        End Get
        Set(ByVal value As Integer)
            If CObj(_sequence) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso Not _sequence.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_sequence) IsNot Nothing Then
                _sequence = value
                _items = Nothing
                OnPropertyChanged("Sequence")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Writes backing fields directly, so no PropertyChanged fires and nothing is invalidated.
    ''' RecordNumber stays 0 and Items is built from these values on first read.
    ''' </summary>
    Public Sub New(ByVal fiscalYear As String, ByVal weekPeriodNo As Integer, ByVal weekStartDate As Date, ByVal weekEndDate As Date, ByVal weekPeriodName As String, ByVal quarterNo As Integer, ByVal monthPeriodName As String, ByVal monthPeriodNo As Integer, ByVal sequence As Integer)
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

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Each third argument is the fallback handed to the helper. Strings fall back to Nothing here
    ''' but to String.Empty in the dictionary constructor, while integers fall back to
    ''' Integer.MinValue in both.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Me._fiscalYear = MxDataUtility.TryGetValueFromReader(of String)(reader, "FiscalYear", Nothing)
        Me._weekPeriodNo = MxDataUtility.TryGetValueFromReader(of Integer)(reader, "WeekPeriodNo", Integer.MinValue)
        Me._weekStartDate = MxDataUtility.TryGetValueFromReader(of Date)(reader, "WeekStartDate", MxConstants.DATETIME_NULL)
        Me._weekEndDate = MxDataUtility.TryGetValueFromReader(of Date)(reader, "WeekEndDate", MxConstants.DATETIME_NULL)
        Me._weekPeriodName = MxDataUtility.TryGetValueFromReader(of String)(reader, "WeekPeriodName", Nothing)
        Me._quarterNo = MxDataUtility.TryGetValueFromReader(of Integer)(reader, "QuarterNo", Integer.MinValue)
        Me._monthPeriodName = MxDataUtility.TryGetValueFromReader(of String)(reader, "MonthPeriodName", Nothing)
        Me._monthPeriodNo = MxDataUtility.TryGetValueFromReader(of Integer)(reader, "MonthPeriodNo", Integer.MinValue)
        Me._sequence = MxDataUtility.TryGetValueFromReader(of Integer)(reader, "Sequence", Integer.MinValue)

        ' The one-argument overload passes True. Pass False to keep the reader open after this
        ' record's fields have been read.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same keys and integer and date fallbacks as the reader constructor, and there is no
    ''' source to close.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        Me._fiscalYear = MxDataUtility.TryGetValueFromDictionary(of String)(dictionary, "FiscalYear", String.Empty)
        Me._weekPeriodNo = MxDataUtility.TryGetValueFromDictionary(of Integer)(dictionary, "WeekPeriodNo", Integer.MinValue)
        Me._weekStartDate = MxDataUtility.TryGetValueFromDictionary(of DateTime)(dictionary, "WeekStartDate", MxConstants.DATETIME_NULL)
        Me._weekEndDate = MxDataUtility.TryGetValueFromDictionary(of DateTime)(dictionary, "WeekEndDate", MxConstants.DATETIME_NULL)
        Me._weekPeriodName = MxDataUtility.TryGetValueFromDictionary(of String)(dictionary, "WeekPeriodName", String.Empty)
        Me._quarterNo = MxDataUtility.TryGetValueFromDictionary(of Integer)(dictionary, "QuarterNo", Integer.MinValue)
        Me._monthPeriodName = MxDataUtility.TryGetValueFromDictionary(of String)(dictionary, "MonthPeriodName", String.Empty)
        Me._monthPeriodNo = MxDataUtility.TryGetValueFromDictionary(of Integer)(dictionary, "MonthPeriodNo", Integer.MinValue)
        Me._sequence = MxDataUtility.TryGetValueFromDictionary(of Integer)(dictionary, "Sequence", Integer.MinValue)

    End Sub

    ''' <summary>
    ''' Goes through the setters, so each copied value that differs from the field default raises
    ''' PropertyChanged. RecordNumber, ExternalValidator and the import flags are not copied.
    ''' </summary>
    Public Sub New(ByVal source As BusinessCalendarImport)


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

#Region "Methods"

#Region "Items Collection"
    ''' <summary>
    ''' Cached name-to-value snapshot of the nine data fields; every changing setter resets it to
    ''' Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on demand with keys matching the property names, so it reflects the fields as
            ' they were when it was last rebuilt.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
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
#End Region


#Region "Static Empty"

    Private Shared _empty As BusinessCalendarImport

    ''' <summary>
    ''' Creates one shared instance on first use and returns that same instance to every caller
    ''' afterwards. Its values match the dictionary constructor's fallbacks.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As BusinessCalendarImport
        Get
            If _empty Is Nothing Then
                _empty = New BusinessCalendarImport

                With _empty

                    .FiscalYear = String.Empty
                    .WeekPeriodNo = Integer.MinValue
                    .WeekStartDate = MxConstants.DATETIME_NULL
                    .WeekEndDate = MxConstants.DATETIME_NULL
                    .WeekPeriodName = String.Empty
                    .QuarterNo = Integer.MinValue
                    .MonthPeriodName = String.Empty
                    .MonthPeriodNo = Integer.MinValue
                    .Sequence = Integer.MinValue

                End With
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "IEntity Implementations"

#Region "Property Information"

    ''' <summary>
    ''' Uses reflection over the nine data properties in a fixed order. GetProperty returns Nothing
    ''' for a name that no longer matches a public property, so renaming a property requires
    ''' updating its string here.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(BusinessCalendarImport)

        pic.Add(t.GetProperty("FiscalYear"))
        pic.Add(t.GetProperty("WeekPeriodNo"))
        pic.Add(t.GetProperty("WeekStartDate"))
        pic.Add(t.GetProperty("WeekEndDate"))
        pic.Add(t.GetProperty("WeekPeriodName"))
        pic.Add(t.GetProperty("QuarterNo"))
        pic.Add(t.GetProperty("MonthPeriodName"))
        pic.Add(t.GetProperty("MonthPeriodNo"))
        pic.Add(t.GetProperty("Sequence"))

        Return pic

    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, so reader-based and general mappings share one
    ''' property order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region


#End Region

#End Region

End Class
