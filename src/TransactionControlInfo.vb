' Holds one control-info record for an owning entity, with its period, register, clerk, POS and
' polling identifiers, and builds it from a data reader, a dictionary or explicit arguments. Each
' loader writes the private fields directly and passes sentinel defaults to the helper, such as
' Int64.MinValue, Integer.MinValue, Decimal.MinValue and MxConstants.DATETIME_NULL, the same
' sentinels the shared Empty instance uses. A property setter changes its field only when the new
' value differs, then clears the cached Items dictionary and calls OnPropertyChanged, so the next
' read of Items rebuilds it from the current fields. PropertyInformation lists the same property
' names, in the same order, by reflection.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

''' <summary>
''' The control info that has been entered by the user 
''' or been captured or rolled from the POS system
''' </summary>
''' <remarks>
''' The containing class is 'entity', and ControlInfo, actually the keying records, are property of entity
''' </remarks>
<Serializable()> _
Public Class TransactionControlInfo
    Inherits EntityBase


    ''' <summary>
    ''' Leaves every field at its language default (0, Nothing, DateTime.MinValue), not at the
    ''' sentinel values the other constructors and Empty use. XmlSerializer, whose attributes this
    ''' class uses, needs a public parameterless constructor like this one.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes one argument per field, in the same order as the Items keys and PropertyInformation.
    ''' Callers who want "no value" must pass the sentinels themselves, for example Int64.MinValue
    ''' for an ID or Nothing for businessDay.
    ''' </summary>
    Public Sub New( _
        ByVal transactionControlInfoID As Int64, _
        ByVal controlInfoID As Int64, _
        ByVal controlInfo As String, _
        ByVal controlInfoSystemCode As String, _
        ByVal entityID As Int64, _
        ByVal entityTypeID As Int64, _
        ByVal ownerEntityID As Int64, _
        ByVal fiscalYear As String, _
        ByVal startDate As DateTime, _
        ByVal endDate As DateTime, _
        ByVal periodNo As Integer, _
        ByVal transactionDate As DateTime, _
        ByVal registerNumber As Integer, _
        ByVal clerkName As String, _
        ByVal controlInfoAmount As Decimal, _
        ByVal controlInfoCount As Double, _
        ByVal polledDataID As Int64, _
        ByVal pOSTransactionID As Int64, _
        ByVal otherInfo1 As String, _
        ByVal currentDayNumber As Int64, _
        ByVal currentShiftNumber As Int64, _
        ByVal otherInfo2 As String, _
        ByVal otherInfo3 As String, _
        ByVal systemTransactionID As Int64, _
        ByVal dateAdded As DateTime, _
        ByVal businessDay As Nullable(Of DateTime), _
        ByVal clerkID As Integer, _
        ByVal status As Integer _
    )
        ' Writes the fields rather than the properties, so no OnPropertyChanged is raised during
        ' construction and _items stays Nothing until Items is first read.
        _transactionControlInfoID = transactionControlInfoID
        _controlInfoID = controlInfoID
        _controlInfo = controlInfo
        _controlInfoSystemCode = controlInfoSystemCode
        _entityID = entityID
        _entityTypeID = entityTypeID
        _ownerEntityID = ownerEntityID
        _fiscalYear = fiscalYear
        _startDate = startDate
        _endDate = endDate
        _periodNo = periodNo
        _transactionDate = transactionDate
        _registerNumber = registerNumber
        _clerkName = clerkName
        _controlInfoAmount = controlInfoAmount
        _controlInfoCount = controlInfoCount
        _polledDataID = polledDataID
        _pOSTransactionID = pOSTransactionID
        _otherInfo1 = otherInfo1
        _currentDayNumber = currentDayNumber
        _currentShiftNumber = currentShiftNumber
        _otherInfo2 = otherInfo2
        _otherInfo3 = otherInfo3
        _systemTransactionID = systemTransactionID
        _dateAdded = dateAdded
        _businessDay = businessDay
        _clerkID = clerkID
        _status = status
    End Sub

    ''' <summary>
    ''' Convenience overload that always closes the reader after loading, so it suits a reader
    ''' holding a single row; to load several rows from one reader, use the overload below with
    ''' closeAfterRead set to False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Never calls Read itself, so the caller moves the reader to the wanted row before
    ''' constructing. Each column is looked up by a name matching its property, with the third
    ''' argument as the default handed to the helper.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' instantiate from reader

        _transactionControlInfoID = DataHelper.TryGetValueFromReader(reader, "TransactionControlInfoID", Int64.MinValue)
        _controlInfoID = DataHelper.TryGetValueFromReader(reader, "ControlInfoID", Int64.MinValue)
        ' String columns default to Nothing here, while the dictionary constructor and Empty use
        ' String.Empty, so an absent string reads as Nothing or "" depending on which loader built
        ' the object.
        _controlInfo = DataHelper.TryGetValueFromReader(reader, "ControlInfo", CType(Nothing, String))
        _controlInfoSystemCode = DataHelper.TryGetValueFromReader(reader, "ControlInfoSystemCode", CType(Nothing, String))
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        _entityTypeID = DataHelper.TryGetValueFromReader(reader, "EntityTypeID", Int64.MinValue)
        _ownerEntityID = DataHelper.TryGetValueFromReader(reader, "OwnerEntityID", Int64.MinValue)
        _fiscalYear = DataHelper.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        ' Date columns default to MxConstants.DATETIME_NULL, the same marker Empty assigns, so
        ' code testing for an unset date compares against that constant rather than
        ' DateTime.MinValue.
        _startDate = DataHelper.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
        _periodNo = DataHelper.TryGetValueFromReader(reader, "PeriodNo", Integer.MinValue)
        _transactionDate = DataHelper.TryGetValueFromReader(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _registerNumber = DataHelper.TryGetValueFromReader(reader, "RegisterNumber", Integer.MinValue)
        _clerkName = DataHelper.TryGetValueFromReader(reader, "ClerkName", CType(Nothing, String))
        ' Decimal.MinValue and Double.MinValue act as the "not loaded" markers for amount and
        ' count, so a real amount of zero stays distinct from a missing one.
        _controlInfoAmount = DataHelper.TryGetValueFromReader(reader, "ControlInfoAmount", Decimal.MinValue)
        _controlInfoCount = DataHelper.TryGetValueFromReader(reader, "ControlInfoCount", Double.MinValue)
        _polledDataID = DataHelper.TryGetValueFromReader(reader, "PolledDataID", Int64.MinValue)
        _pOSTransactionID = DataHelper.TryGetValueFromReader(reader, "POSTransactionID", Int64.MinValue)
        _otherInfo1 = DataHelper.TryGetValueFromReader(reader, "OtherInfo1", CType(Nothing, String))
        _currentDayNumber = DataHelper.TryGetValueFromReader(reader, "CurrentDayNumber", Int64.MinValue)
        _currentShiftNumber = DataHelper.TryGetValueFromReader(reader, "CurrentShiftNumber", Int64.MinValue)
        _otherInfo2 = DataHelper.TryGetValueFromReader(reader, "OtherInfo2", CType(Nothing, String))
        _otherInfo3 = DataHelper.TryGetValueFromReader(reader, "OtherInfo3", CType(Nothing, String))
        _systemTransactionID = DataHelper.TryGetValueFromReader(reader, "SystemTransactionID", Int64.MinValue)
        _dateAdded = DataHelper.TryGetValueFromReader(reader, "DateAdded", MxConstants.DATETIME_NULL)
        ' BusinessDay is the only nullable field, so its default is a Nullable without a value
        ' instead of a date sentinel.
        _businessDay = DataHelper.TryGetValueFromReader(reader, "BusinessDay", CType(Nothing, Nullable(Of DateTime)))
        ' CType(Int32.MinValue, Integer) is the same value as Integer.MinValue used for Status
        ' below; both are Int32.
        _clerkID = DataHelper.TryGetValueFromReader(reader, "ClerkID", CType(Int32.MinValue, Integer))
        _status = DataHelper.TryGetValueFromReader(reader, "Status", CType(Integer.MinValue, Integer))

        ' Closing happens only after every field has been read; closing earlier would leave the
        ' remaining lookups working on a closed reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key names as the reader constructor, so a dictionary taken from Items can feed
    ''' it back. The dictionary is not modified or disposed, and nothing is closed.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' instantiate from dictionary

        _transactionControlInfoID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionControlInfoID", Int64.MinValue)
        _controlInfoID = DataHelper.TryGetValueFromDictionary(dictionary, "ControlInfoID", Int64.MinValue)
        ' Unlike the reader constructor, missing string keys default to String.Empty here,
        ' matching Empty.
        _controlInfo = DataHelper.TryGetValueFromDictionary(dictionary, "ControlInfo", String.Empty)
        _controlInfoSystemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ControlInfoSystemCode", String.Empty)
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        _entityTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityTypeID", Int64.MinValue)
        _ownerEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "OwnerEntityID", Int64.MinValue)
        _fiscalYear = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _startDate = DataHelper.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _periodNo = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodNo", Integer.MinValue)
        _transactionDate = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _registerNumber = DataHelper.TryGetValueFromDictionary(dictionary, "RegisterNumber", Integer.MinValue)
        _clerkName = DataHelper.TryGetValueFromDictionary(dictionary, "ClerkName", String.Empty)
        _controlInfoAmount = DataHelper.TryGetValueFromDictionary(dictionary, "ControlInfoAmount", Decimal.MinValue)
        _controlInfoCount = DataHelper.TryGetValueFromDictionary(dictionary, "ControlInfoCount", Double.MinValue)
        _polledDataID = DataHelper.TryGetValueFromDictionary(dictionary, "PolledDataID", Int64.MinValue)
        _pOSTransactionID = DataHelper.TryGetValueFromDictionary(dictionary, "POSTransactionID", Int64.MinValue)
        _otherInfo1 = DataHelper.TryGetValueFromDictionary(dictionary, "OtherInfo1", String.Empty)
        _currentDayNumber = DataHelper.TryGetValueFromDictionary(dictionary, "CurrentDayNumber", Int64.MinValue)
        _currentShiftNumber = DataHelper.TryGetValueFromDictionary(dictionary, "CurrentShiftNumber", Int64.MinValue)
        _otherInfo2 = DataHelper.TryGetValueFromDictionary(dictionary, "OtherInfo2", String.Empty)
        _otherInfo3 = DataHelper.TryGetValueFromDictionary(dictionary, "OtherInfo3", String.Empty)
        _systemTransactionID = DataHelper.TryGetValueFromDictionary(dictionary, "SystemTransactionID", Int64.MinValue)
        _dateAdded = DataHelper.TryGetValueFromDictionary(dictionary, "DateAdded", MxConstants.DATETIME_NULL)
        ' Passing Nothing typed as Nullable(Of DateTime) picks that type for the helper call, so
        ' an absent key leaves BusinessDay without a value.
        _businessDay = DataHelper.TryGetValueFromDictionary(dictionary, "BusinessDay", CType(Nothing, Nullable(Of DateTime)))
        _clerkID = DataHelper.TryGetValueFromDictionary(dictionary, "ClerkID", Integer.MinValue)
        _status = DataHelper.TryGetValueFromDictionary(dictionary, "Status", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' Excluded from XML serialization because it only mirrors the properties in a name-to-value
    ''' form.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily and kept until a setter sets _items to Nothing, so repeated reads
            ' return the same dictionary instance without rebuilding.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                ' Each value-type field is boxed as it is added, so the dictionary holds the
                ' values as they were when it was built; the setters clear it so it never keeps
                ' stale values.
                _items.Add("TransactionControlInfoID", _transactionControlInfoID)
                _items.Add("ControlInfoID", _controlInfoID)
                _items.Add("ControlInfo", _controlInfo)
                _items.Add("ControlInfoSystemCode", _controlInfoSystemCode)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityTypeID", _entityTypeID)
                _items.Add("OwnerEntityID", _ownerEntityID)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("RegisterNumber", _registerNumber)
                _items.Add("ClerkName", _clerkName)
                _items.Add("ControlInfoAmount", _controlInfoAmount)
                _items.Add("ControlInfoCount", _controlInfoCount)
                _items.Add("PolledDataID", _polledDataID)
                _items.Add("POSTransactionID", _pOSTransactionID)
                _items.Add("OtherInfo1", _otherInfo1)
                _items.Add("CurrentDayNumber", _currentDayNumber)
                _items.Add("CurrentShiftNumber", _currentShiftNumber)
                _items.Add("OtherInfo2", _otherInfo2)
                _items.Add("OtherInfo3", _otherInfo3)
                _items.Add("SystemTransactionID", _systemTransactionID)
                _items.Add("DateAdded", _dateAdded)
                ' Boxing a Nullable(Of DateTime) that has no value stores Nothing, so callers see
                ' BusinessDay as Nothing in the dictionary rather than as a date.
                _items.Add("BusinessDay", _businessDay)
                _items.Add("ClerkID", _clerkID)
                _items.Add("Status", _status)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)


#Region "Properties"
    ''' <summary>
    ''' Every setter follows one pattern: compare with the stored value, and only on a real change
    ''' assign it, clear _items and raise OnPropertyChanged with the property's name. Assigning an
    ''' equal value therefore raises no notification.
    ''' </summary>
    Public Overridable Property TransactionControlInfoID() As Int64
        Get
            Return _transactionControlInfoID
        End Get
        Set(ByVal value As Int64)
            If Not (_transactionControlInfoID) = value Then
                _transactionControlInfoID = value
                ' Without this reset, Items would keep returning the value held before the change.
                _items = Nothing
                OnPropertyChanged("TransactionControlInfoID")
            End If
        End Set
    End Property
    Private _transactionControlInfoID As Int64

    Public Overridable Property ControlInfoID() As Int64
        Get
            Return _controlInfoID
        End Get
        Set(ByVal value As Int64)
            If Not (_controlInfoID) = value Then
                _controlInfoID = value
                _items = Nothing
                OnPropertyChanged("ControlInfoID")
            End If
        End Set
    End Property
    Private _controlInfoID As Int64

    Public Overridable Property ControlInfo() As String
        Get
            Return _controlInfo
        End Get
        Set(ByVal value As String)
            ' The first clause covers Nothing to text and the third covers text to Nothing. The
            ' middle clause is reached only when the first is false with a value present, which
            ' means _controlInfo is not Nothing, so calling Equals on it cannot fail. Equals is
            ' case-sensitive, so changing "abc" to "ABC" counts as a change.
            If (_controlInfo Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _controlInfo.Equals(value)) OrElse (value Is Nothing AndAlso _controlInfo IsNot Nothing) Then
                _controlInfo = value
                _items = Nothing
                OnPropertyChanged("ControlInfo")
            End If
        End Set
    End Property
    Private _controlInfo As String

    Public Overridable Property ControlInfoSystemCode() As String
        Get
            Return _controlInfoSystemCode
        End Get
        Set(ByVal value As String)
            ' Same three-part null-safe test as ControlInfo; Nothing to Nothing and "X" to "X"
            ' both skip the notification.
            If (_controlInfoSystemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _controlInfoSystemCode.Equals(value)) OrElse (value Is Nothing AndAlso _controlInfoSystemCode IsNot Nothing) Then
                _controlInfoSystemCode = value
                _items = Nothing
                OnPropertyChanged("ControlInfoSystemCode")
            End If
        End Set
    End Property
    Private _controlInfoSystemCode As String

    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            If Not (_entityID) = value Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Private _entityID As Int64

    Public Overridable Property EntityTypeID() As Int64
        Get
            Return _entityTypeID
        End Get
        Set(ByVal value As Int64)
            If Not (_entityTypeID) = value Then
                _entityTypeID = value
                _items = Nothing
                OnPropertyChanged("EntityTypeID")
            End If
        End Set
    End Property
    Private _entityTypeID As Int64

    Public Overridable Property OwnerEntityID() As Int64
        Get
            Return _ownerEntityID
        End Get
        Set(ByVal value As Int64)
            If Not (_ownerEntityID) = value Then
                _ownerEntityID = value
                _items = Nothing
                OnPropertyChanged("OwnerEntityID")
            End If
        End Set
    End Property
    Private _ownerEntityID As Int64

    ''' <summary>
    ''' Fiscal year is kept as text, not a number, so comparisons and changes follow string
    ''' equality.
    ''' </summary>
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
    Private _fiscalYear As String

    Public Overridable Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime equality compares ticks only, so setting the same instant with a different
            ' Kind is not treated as a change and raises nothing.
            If Not (_startDate) = value Then
                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    Private _startDate As DateTime

    Public Overridable Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal value As DateTime)
            If Not (_endDate) = value Then
                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    Private _endDate As DateTime

    ''' <summary>
    ''' Integer.MinValue marks a period number that was never loaded; real period numbers use the
    ''' rest of the range.
    ''' </summary>
    Public Overridable Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Integer)
            If Not (_periodNo) = value Then
                _periodNo = value
                _items = Nothing
                OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property
    Private _periodNo As Integer

    Public Overridable Property TransactionDate() As DateTime
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As DateTime)
            If Not (_transactionDate) = value Then
                _transactionDate = value
                _items = Nothing
                OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property
    Private _transactionDate As DateTime

    Public Overridable Property RegisterNumber() As Integer
        Get
            Return _registerNumber
        End Get
        Set(ByVal value As Integer)
            If Not (_registerNumber) = value Then
                _registerNumber = value
                _items = Nothing
                OnPropertyChanged("RegisterNumber")
            End If
        End Set
    End Property
    Private _registerNumber As Integer

    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(ByVal value As String)
            ' Clerk name follows the same null-safe string test as the other text properties and
            ' is stored independently of ClerkID.
            If (_clerkName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _clerkName.Equals(value)) OrElse (value Is Nothing AndAlso _clerkName IsNot Nothing) Then
                _clerkName = value
                _items = Nothing
                OnPropertyChanged("ClerkName")
            End If
        End Set
    End Property
    Private _clerkName As String

    Public Overridable Property ControlInfoAmount() As Decimal
        Get
            Return _controlInfoAmount
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality compares numeric value, so replacing 1.0 with 1.00 is not a change
            ' even though the scale differs.
            If Not (_controlInfoAmount) = value Then
                _controlInfoAmount = value
                _items = Nothing
                OnPropertyChanged("ControlInfoAmount")
            End If
        End Set
    End Property
    Private _controlInfoAmount As Decimal

    Public Overridable Property ControlInfoCount() As Double
        Get
            Return _controlInfoCount
        End Get
        Set(ByVal value As Double)
            ' Uses Equals rather than = because, with =, NaN is never equal to itself and every
            ' repeat assignment of NaN would raise a change; Double.Equals treats NaN as equal to
            ' NaN.
            If Not _controlInfoCount.Equals(value) Then
                _controlInfoCount = value
                _items = Nothing
                OnPropertyChanged("ControlInfoCount")
            End If
        End Set
    End Property
    Private _controlInfoCount As Double

    Public Overridable Property PolledDataID() As Int64
        Get
            Return _polledDataID
        End Get
        Set(ByVal value As Int64)
            If Not (_polledDataID) = value Then
                _polledDataID = value
                _items = Nothing
                OnPropertyChanged("PolledDataID")
            End If
        End Set
    End Property
    Private _polledDataID As Int64

    Public Overridable Property POSTransactionID() As Int64
        Get
            Return _pOSTransactionID
        End Get
        Set(ByVal value As Int64)
            ' The POS identifier uses the same Int64 compare-and-notify pattern; Int64.MinValue
            ' from the loaders means no POS transaction was loaded.
            If Not (_pOSTransactionID) = value Then
                _pOSTransactionID = value
                _items = Nothing
                OnPropertyChanged("POSTransactionID")
            End If
        End Set
    End Property
    Private _pOSTransactionID As Int64

    Public Overridable Property OtherInfo1() As String
        Get
            Return _otherInfo1
        End Get
        Set(ByVal value As String)
            ' All three OtherInfo fields share the null-safe test, so moving between Nothing and
            ' String.Empty counts as a change.
            If (_otherInfo1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _otherInfo1.Equals(value)) OrElse (value Is Nothing AndAlso _otherInfo1 IsNot Nothing) Then
                _otherInfo1 = value
                _items = Nothing
                OnPropertyChanged("OtherInfo1")
            End If
        End Set
    End Property
    Private _otherInfo1 As String

    Public Overridable Property CurrentDayNumber() As Int64
        Get
            Return _currentDayNumber
        End Get
        Set(ByVal value As Int64)
            ' Day and shift numbers are Int64 and use Int64.MinValue as their unset marker, like
            ' the other IDs.
            If Not (_currentDayNumber) = value Then
                _currentDayNumber = value
                _items = Nothing
                OnPropertyChanged("CurrentDayNumber")
            End If
        End Set
    End Property
    Private _currentDayNumber As Int64

    Public Overridable Property CurrentShiftNumber() As Int64
        Get
            Return _currentShiftNumber
        End Get
        Set(ByVal value As Int64)
            If Not (_currentShiftNumber) = value Then
                _currentShiftNumber = value
                _items = Nothing
                OnPropertyChanged("CurrentShiftNumber")
            End If
        End Set
    End Property
    Private _currentShiftNumber As Int64

    Public Overridable Property OtherInfo2() As String
        Get
            Return _otherInfo2
        End Get
        Set(ByVal value As String)
            If (_otherInfo2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _otherInfo2.Equals(value)) OrElse (value Is Nothing AndAlso _otherInfo2 IsNot Nothing) Then
                _otherInfo2 = value
                _items = Nothing
                OnPropertyChanged("OtherInfo2")
            End If
        End Set
    End Property
    Private _otherInfo2 As String

    Public Overridable Property OtherInfo3() As String
        Get
            Return _otherInfo3
        End Get
        Set(ByVal value As String)
            If (_otherInfo3 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _otherInfo3.Equals(value)) OrElse (value Is Nothing AndAlso _otherInfo3 IsNot Nothing) Then
                _otherInfo3 = value
                _items = Nothing
                OnPropertyChanged("OtherInfo3")
            End If
        End Set
    End Property
    Private _otherInfo3 As String

    Public Overridable Property SystemTransactionID() As Int64
        Get
            Return _systemTransactionID
        End Get
        Set(ByVal value As Int64)
            If Not (_systemTransactionID) = value Then
                _systemTransactionID = value
                _items = Nothing
                OnPropertyChanged("SystemTransactionID")
            End If
        End Set
    End Property
    Private _systemTransactionID As Int64

    Public Overridable Property DateAdded() As DateTime
        Get
            Return _dateAdded
        End Get
        Set(ByVal value As DateTime)
            ' DateAdded defaults to MxConstants.DATETIME_NULL when loaded, so a fresh
            ' parameterless instance (DateTime.MinValue) and a loaded-but-empty one can hold
            ' different values.
            If Not (_dateAdded) = value Then
                _dateAdded = value
                _items = Nothing
                OnPropertyChanged("DateAdded")
            End If
        End Set
    End Property
    Private _dateAdded As DateTime

    Public Overridable Property BusinessDay() As Nullable(Of DateTime)
        Get
            Return _businessDay
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' Traced cases: no value to a date fires through the first clause. A date to Nothing
            ' fires because CObj of an empty Nullable is Nothing and DateTime.Equals(Nothing) is
            ' False. A date to a different date fires, and the same date does not. Nothing to
            ' Nothing fails both clauses and stays silent.
            If (Not _businessDay.HasValue AndAlso value.HasValue) OrElse (_businessDay.HasValue AndAlso Not _businessDay.Value.Equals(CObj(value))) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property
    Private _businessDay As Nullable(Of DateTime)

    Public Overridable Property ClerkID() As Integer
        Get
            Return _clerkID
        End Get
        Set(ByVal value As Integer)
            ' ClerkID is kept apart from ClerkName; changing one never updates the other.
            If Not (_clerkID) = value Then
                _clerkID = value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property
    Private _clerkID As Integer

    Public Overridable Property Status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            ' Status follows the plain integer pattern, with Integer.MinValue from the loaders
            ' meaning it was not loaded.
            If Not (_status) = value Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Private _status As Integer


    ''' <summary>
    ''' Built on the first call and cached in a Shared field, so every later call returns the same
    ''' instance, and a change made through it is seen by all callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionControlInfo
        Get
            If _empty Is Nothing Then
                ' Values go through the setters on a fresh parameterless instance, so each
                ' assignment that differs from the language default raises OnPropertyChanged on
                ' that instance and clears its _items.
                Dim emptyInstance As New TransactionControlInfo()
                With emptyInstance
                    .TransactionControlInfoID = Int64.MinValue
                    .ControlInfoID = Int64.MinValue
                    ' Strings are set to String.Empty, matching the dictionary constructor but not
                    ' the reader constructor, which uses Nothing.
                    .ControlInfo = String.Empty
                    .ControlInfoSystemCode = String.Empty
                    .EntityID = Int64.MinValue
                    .EntityTypeID = Int64.MinValue
                    .OwnerEntityID = Int64.MinValue
                    .FiscalYear = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .PeriodNo = Int32.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .RegisterNumber = Int32.MinValue
                    .ClerkName = String.Empty
                    .ControlInfoAmount = Decimal.MinValue
                    .ControlInfoCount = Double.MinValue
                    .PolledDataID = Int64.MinValue
                    .POSTransactionID = Int64.MinValue
                    .OtherInfo1 = String.Empty
                    .CurrentDayNumber = Int64.MinValue
                    .CurrentShiftNumber = Int64.MinValue
                    .OtherInfo2 = String.Empty
                    .OtherInfo3 = String.Empty
                    .SystemTransactionID = Int64.MinValue
                    .DateAdded = MxConstants.DATETIME_NULL
                    ' The field already has no value on a new instance, so this assignment fails
                    ' both tests in the BusinessDay setter and raises nothing.
                    .BusinessDay = Nothing
                    .ClerkID = Integer.MinValue
                    .Status = Integer.MinValue
                End With
                ' The cache is assigned only after every property is set, so the first caller gets
                ' a fully populated instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Holds the lazily created Empty instance shared by all callers.
    ''' </summary>
    Private Shared _empty As TransactionControlInfo

#End Region

    ''' <summary>
    ''' Builds a new collection on each call, listing the properties in the same order as the
    ''' constructor parameters and the Items keys, so callers matching columns to properties by
    ''' position see one consistent order.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection()
        With GetType(TransactionControlInfo)
            ' GetProperty looks up by exact name; a misspelled name here would return Nothing,
            ' which would then be added to the collection.
            pic.Add(.GetProperty("TransactionControlInfoID"))
            pic.Add(.GetProperty("ControlInfoID"))
            pic.Add(.GetProperty("ControlInfo"))
            pic.Add(.GetProperty("ControlInfoSystemCode"))
            pic.Add(.GetProperty("EntityID"))
            pic.Add(.GetProperty("EntityTypeID"))
            pic.Add(.GetProperty("OwnerEntityID"))
            pic.Add(.GetProperty("FiscalYear"))
            pic.Add(.GetProperty("StartDate"))
            pic.Add(.GetProperty("EndDate"))
            pic.Add(.GetProperty("PeriodNo"))
            pic.Add(.GetProperty("TransactionDate"))
            pic.Add(.GetProperty("RegisterNumber"))
            pic.Add(.GetProperty("ClerkName"))
            pic.Add(.GetProperty("ControlInfoAmount"))
            pic.Add(.GetProperty("ControlInfoCount"))
            pic.Add(.GetProperty("PolledDataID"))
            pic.Add(.GetProperty("POSTransactionID"))
            pic.Add(.GetProperty("OtherInfo1"))
            pic.Add(.GetProperty("CurrentDayNumber"))
            pic.Add(.GetProperty("CurrentShiftNumber"))
            pic.Add(.GetProperty("OtherInfo2"))
            pic.Add(.GetProperty("OtherInfo3"))
            pic.Add(.GetProperty("SystemTransactionID"))
            pic.Add(.GetProperty("DateAdded"))
            pic.Add(.GetProperty("BusinessDay"))
            pic.Add(.GetProperty("ClerkID"))
            pic.Add(.GetProperty("Status"))
        End With
        Return pic
    End Function

    ''' <summary>
    ''' Returns exactly what PropertyInformation returns, so reader column layout and object layout
    ''' are treated as the same for this class.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        'Even though the reader and object information are identical for this class,
        'we will add a method in case there is a discrepancy later on.
        Return PropertyInformation()
    End Function

End Class
