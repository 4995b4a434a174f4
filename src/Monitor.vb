' Defines Monitor records, each holding an entity reference, a service type and function, a status
' and raw value, warning and error thresholds, and alarm settings, plus a list that fills itself
' from a data reader. A Monitor is built from a reader row, from a dictionary or from explicit
' values, and each path fills all twenty-two fields. Every property setter clears the cached Items
' dictionary, which the getter rebuilds from the fields on the next read. A shared Empty instance,
' published with an atomic compare-and-swap, carries the same fallback values the dictionary
' constructor uses.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class MonitorList
    Inherits List(Of Monitor)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads every remaining row in order. The reader is closed only after the loop ends normally,
    ''' so an exception from Read or from a Monitor constructor leaves closing to the caller.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        ' An empty result set leaves the list empty and still closes the reader.
        While reader.Read()
            ' False keeps each Monitor constructor from closing the reader that the loop still
            ' needs for the next row.
            Add(New Monitor(reader, False))
        End While

        ' Skips Close when the reader has already been closed.
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary> Convert to a list of the base record type, can be used
    '''  to populate a control bound to mx.common.domain.entity for example </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray copies the element references into an array, so adding or removing items in the
        ' returned list leaves this list unchanged. The Monitor objects themselves are shared
        ' between the two lists.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class

<Serializable()> _
Public Class Monitor
    Inherits MxBusinessObject

#Region " Private Fields "
    ''' <summary>
    ''' Each field below has a matching property, a constructor parameter, a column read in the
    ''' reader constructor, a key in the dictionary constructor and a key in Items, all under the
    ''' same name. Adding a field means touching all of these, and Empty as well.
    ''' </summary>
    Private _entity As String
    Private _entityID As Int32
    ''' <summary>
    ''' Kept as a single string alongside the single EntityID; nothing in this class splits or
    ''' parses it.
    ''' </summary>
    Private _entityIDs As String
    Private _serviceType As String
    Private _serviceFunction As String
    Private _status As Int32
    Private _rawValue As String
    ''' <summary>
    ''' The four thresholds are Int64, unlike the Int32 fields, and fall back to Int64.MinValue
    ''' rather than Int32.MinValue in both constructors and in Empty.
    ''' </summary>
    Private _warningMaxThreshold As Int64
    Private _warningMinThreshold As Int64
    Private _errorMaxThreshold As Int64
    Private _errorMinThreshold As Int64
    Private _alarmType As Int32
    ''' <summary>
    ''' The two Boolean fields fall back to False, so an unset flag cannot be told apart from an
    ''' explicit False.
    ''' </summary>
    Private _inUse As Boolean
    Private _restrictToTradingTimes As Boolean
    Private _alarmActive As Int32
    ''' <summary>
    ''' Both DateTime fields use MxConstants.DATETIME_NULL as their fallback in the reader
    ''' constructor, the dictionary constructor and Empty.
    ''' </summary>
    Private _reactivateAlarm As DateTime
    Private _alarmWarningRepeatHours As Int32
    Private _alarmErrorRepeatHours As Int32
    Private _alertLastSent As DateTime
    Private _timeZoneType As Int32
    Private _maxStatusL1 As Int32
    Private _maxStatusL2 As Int32
#End Region

#Region " Persisted Properties "
    ''' <summary>
    ''' Each setter stores the value and then clears _items, so the next Items read reflects the
    ''' change; for example, after Entity is set, Items rebuilds with the new string under the
    ''' "Entity" key.
    ''' </summary>
    Public Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal Value As String)
            _entity = Value
            _items = Nothing
        End Set
    End Property

    Public Property EntityID() As Int32
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Int32)
            _entityID = Value
            _items = Nothing
        End Set
    End Property

    Public Property EntityIDs() As String
        Get
            Return _entityIDs
        End Get
        Set(ByVal Value As String)
            _entityIDs = Value
            _items = Nothing
        End Set
    End Property

    Public Property ServiceType() As String
        Get
            Return _serviceType
        End Get
        Set(ByVal Value As String)
            _serviceType = Value
            _items = Nothing
        End Set
    End Property

    Public Property ServiceFunction() As String
        Get
            Return _serviceFunction
        End Get
        Set(ByVal Value As String)
            _serviceFunction = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' If Status was 2 when Items was read and is then set to 5, the next Items read gives 5, while
    ''' the dictionary obtained earlier still holds 2.
    ''' </summary>
    Public Property Status() As Int32
        Get
            Return _status
        End Get
        Set(ByVal Value As Int32)
            _status = Value
            _items = Nothing
        End Set
    End Property

    Public Property RawValue() As String
        Get
            Return _rawValue
        End Get
        Set(ByVal Value As String)
            _rawValue = Value
            _items = Nothing
        End Set
    End Property

    Public Property WarningMaxThreshold() As Int64
        Get
            Return _warningMaxThreshold
        End Get
        Set(ByVal Value As Int64)
            _warningMaxThreshold = Value
            _items = Nothing
        End Set
    End Property

    Public Property WarningMinThreshold() As Int64
        Get
            Return _warningMinThreshold
        End Get
        Set(ByVal Value As Int64)
            _warningMinThreshold = Value
            _items = Nothing
        End Set
    End Property

    Public Property ErrorMaxThreshold() As Int64
        Get
            Return _errorMaxThreshold
        End Get
        Set(ByVal Value As Int64)
            _errorMaxThreshold = Value
            _items = Nothing
        End Set
    End Property

    Public Property ErrorMinThreshold() As Int64
        Get
            Return _errorMinThreshold
        End Get
        Set(ByVal Value As Int64)
            _errorMinThreshold = Value
            _items = Nothing
        End Set
    End Property

    Public Property AlarmType() As Int32
        Get
            Return _alarmType
        End Get
        Set(ByVal Value As Int32)
            _alarmType = Value
            _items = Nothing
        End Set
    End Property

    Public Property InUse() As Boolean
        Get
            Return _inUse
        End Get
        Set(ByVal Value As Boolean)
            _inUse = Value
            _items = Nothing
        End Set
    End Property

    Public Property RestrictToTradingTimes() As Boolean
        Get
            Return _restrictToTradingTimes
        End Get
        Set(ByVal Value As Boolean)
            _restrictToTradingTimes = Value
            _items = Nothing
        End Set
    End Property

    Public Property AlarmActive() As Int32
        Get
            Return _alarmActive
        End Get
        Set(ByVal Value As Int32)
            _alarmActive = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a value type, so each rebuilt Items dictionary holds a boxed copy of the date as
    ''' it was at that moment.
    ''' </summary>
    Public Property ReactivateAlarm() As DateTime
        Get
            Return _reactivateAlarm
        End Get
        Set(ByVal Value As DateTime)
            _reactivateAlarm = Value
            _items = Nothing
        End Set
    End Property

    Public Property AlarmWarningRepeatHours() As Int32
        Get
            Return _alarmWarningRepeatHours
        End Get
        Set(ByVal Value As Int32)
            _alarmWarningRepeatHours = Value
            _items = Nothing
        End Set
    End Property

    Public Property AlarmErrorRepeatHours() As Int32
        Get
            Return _alarmErrorRepeatHours
        End Get
        Set(ByVal Value As Int32)
            _alarmErrorRepeatHours = Value
            _items = Nothing
        End Set
    End Property

    Public Property AlertLastSent() As DateTime
        Get
            Return _alertLastSent
        End Get
        Set(ByVal Value As DateTime)
            _alertLastSent = Value
            _items = Nothing
        End Set
    End Property

    Public Property TimeZoneType() As Int32
        Get
            Return _timeZoneType
        End Get
        Set(ByVal Value As Int32)
            _timeZoneType = Value
            _items = Nothing
        End Set
    End Property

    Public Property MaxStatusL1() As Int32
        Get
            Return _maxStatusL1
        End Get
        Set(ByVal Value As Int32)
            _maxStatusL1 = Value
            _items = Nothing
        End Set
    End Property

    Public Property MaxStatusL2() As Int32
        Get
            Return _maxStatusL2
        End Get
        Set(ByVal Value As Int32)
            _maxStatusL2 = Value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Every other constructor chains here through Me.New, so the MxBusinessObject constructor runs
    ''' before any field is set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Takes every field in declaration order and assigns it directly, bypassing the setters;
    ''' _items is still Nothing at this point, so there is no cache to clear.
    ''' </summary>
    Public Sub New(ByVal entity As String, _
                    ByVal entityID As Int32, _
                    ByVal entityIDs As String, _
                    ByVal serviceType As String, _
                    ByVal serviceFunction As String, _
                    ByVal status As Int32, _
                    ByVal rawValue As String, _
                    ByVal warningMaxThreshold As Int64, _
                    ByVal warningMinThreshold As Int64, _
                    ByVal errorMaxThreshold As Int64, _
                    ByVal errorMinThreshold As Int64, _
                    ByVal alarmType As Int32, _
                    ByVal inUse As Boolean, _
                    ByVal restrictToTradingTimes As Boolean, _
                    ByVal alarmActive As Int32, _
                    ByVal reactivateAlarm As DateTime, _
                    ByVal alarmWarningRepeatHours As Int32, _
                    ByVal alarmErrorRepeatHours As Int32, _
                    ByVal alertLastSent As DateTime, _
                    ByVal timeZoneType As Int32, _
                    ByVal maxStatusL1 As Int32, _
                    ByVal maxStatusL2 As Int32)
        Me.New()
        _entity = entity
        _entityID = entityID
        _entityIDs = entityIDs
        _serviceType = serviceType
        _serviceFunction = serviceFunction
        _status = status
        _rawValue = rawValue
        _warningMaxThreshold = warningMaxThreshold
        _warningMinThreshold = warningMinThreshold
        _errorMaxThreshold = errorMaxThreshold
        _errorMinThreshold = errorMinThreshold
        _alarmType = alarmType
        _inUse = inUse
        _restrictToTradingTimes = restrictToTradingTimes
        _alarmActive = alarmActive
        _reactivateAlarm = reactivateAlarm
        _alarmWarningRepeatHours = alarmWarningRepeatHours
        _alarmErrorRepeatHours = alarmErrorRepeatHours
        _alertLastSent = alertLastSent
        _timeZoneType = timeZoneType
        _maxStatusL1 = maxStatusL1
        _maxStatusL2 = maxStatusL2

    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read, so the caller must already have
    ''' advanced it. Each column is looked up by the same name as its field, with a typed fallback:
    ''' Nothing for strings, MinValue for Int32 and Int64, False for Boolean and
    ''' MxConstants.DATETIME_NULL for DateTime.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me.New()
        ' Strings fall back to Nothing here, whereas the dictionary constructor and Empty use
        ' String.Empty.
        _entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "EntityID", Int32.MinValue)
        _entityIDs = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EntityIDs", Nothing)
        _serviceType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ServiceType", Nothing)
        _serviceFunction = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ServiceFunction", Nothing)
        _status = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "Status", Int32.MinValue)
        _rawValue = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RawValue", Nothing)
        _warningMaxThreshold = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "WarningMaxThreshold", Int64.MinValue)
        _warningMinThreshold = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "WarningMinThreshold", Int64.MinValue)
        _errorMaxThreshold = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ErrorMaxThreshold", Int64.MinValue)
        _errorMinThreshold = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ErrorMinThreshold", Int64.MinValue)
        _alarmType = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "AlarmType", Int32.MinValue)
        ' A Boolean column has False as its fallback, the same value an explicit False gives.
        _inUse = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "InUse", False)
        _restrictToTradingTimes = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "RestrictToTradingTimes", False)
        _alarmActive = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "AlarmActive", Int32.MinValue)
        ' MxConstants.DATETIME_NULL is the date fallback for both DateTime columns, so code that
        ' tests for an unset date compares against that constant.
        _reactivateAlarm = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ReactivateAlarm", MxConstants.DATETIME_NULL)
        _alarmWarningRepeatHours = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "AlarmWarningRepeatHours", Int32.MinValue)
        _alarmErrorRepeatHours = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "AlarmErrorRepeatHours", Int32.MinValue)
        _alertLastSent = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "AlertLastSent", MxConstants.DATETIME_NULL)
        _timeZoneType = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "TimeZoneType", Int32.MinValue)
        _maxStatusL1 = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "MaxStatusL1", Int32.MinValue)
        _maxStatusL2 = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "MaxStatusL2", Int32.MinValue)

        ' closeAfterRead defaults to True for a single-row read; MonitorList passes False because
        ' it keeps reading from the same reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the same twenty-two keys that Items writes. Strings fall back to String.Empty, and
    ''' the numeric, Boolean and date fallbacks match the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me.New()
        _entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "EntityID", Int32.MinValue)
        _entityIDs = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EntityIDs", String.Empty)
        _serviceType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ServiceType", String.Empty)
        _serviceFunction = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ServiceFunction", String.Empty)
        _status = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "Status", Int32.MinValue)
        _rawValue = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "RawValue", String.Empty)
        _warningMaxThreshold = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "WarningMaxThreshold", Int64.MinValue)
        _warningMinThreshold = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "WarningMinThreshold", Int64.MinValue)
        _errorMaxThreshold = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ErrorMaxThreshold", Int64.MinValue)
        _errorMinThreshold = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ErrorMinThreshold", Int64.MinValue)
        _alarmType = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "AlarmType", Int32.MinValue)
        _inUse = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "InUse", False)
        _restrictToTradingTimes = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "RestrictToTradingTimes", False)
        _alarmActive = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "AlarmActive", Int32.MinValue)
        _reactivateAlarm = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ReactivateAlarm", MxConstants.DATETIME_NULL)
        _alarmWarningRepeatHours = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "AlarmWarningRepeatHours", Int32.MinValue)
        _alarmErrorRepeatHours = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "AlarmErrorRepeatHours", Int32.MinValue)
        _alertLastSent = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "AlertLastSent", MxConstants.DATETIME_NULL)
        _timeZoneType = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "TimeZoneType", Int32.MinValue)
        _maxStatusL1 = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "MaxStatusL1", Int32.MinValue)
        _maxStatusL2 = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "MaxStatusL2", Int32.MinValue)

    End Sub
#End Region

    ''' <summary>
    ''' Cache for Items; it is Nothing until the first read and again after any setter runs.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlSerializer skips Items. The dictionary is derived from the fields, and those are
    ''' serialised through their own public properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily, once per change: the first read after construction or after a setter
            ' adds all twenty-two entries in field order, and later reads return that same
            ' dictionary object.
            If _items Is Nothing Then
                ' A fresh dictionary is created rather than the old one being updated, so a
                ' reference obtained before a setter ran keeps its old values.
                _items = New Dictionary(Of String, Object)
                _items.Add("Entity", _entity)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityIDs", _entityIDs)
                _items.Add("ServiceType", _serviceType)
                _items.Add("ServiceFunction", _serviceFunction)
                _items.Add("Status", _status)
                _items.Add("RawValue", _rawValue)
                _items.Add("WarningMaxThreshold", _warningMaxThreshold)
                _items.Add("WarningMinThreshold", _warningMinThreshold)
                _items.Add("ErrorMaxThreshold", _errorMaxThreshold)
                _items.Add("ErrorMinThreshold", _errorMinThreshold)
                _items.Add("AlarmType", _alarmType)
                _items.Add("InUse", _inUse)
                _items.Add("RestrictToTradingTimes", _restrictToTradingTimes)
                _items.Add("AlarmActive", _alarmActive)
                _items.Add("ReactivateAlarm", _reactivateAlarm)
                _items.Add("AlarmWarningRepeatHours", _alarmWarningRepeatHours)
                _items.Add("AlarmErrorRepeatHours", _alarmErrorRepeatHours)
                _items.Add("AlertLastSent", _alertLastSent)
                _items.Add("TimeZoneType", _timeZoneType)
                _items.Add("MaxStatusL1", _maxStatusL1)
                _items.Add("MaxStatusL2", _maxStatusL2)

            End If
            ' A caller that adds or removes entries changes this cached dictionary until the next
            ' setter replaces it.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Backing field for Empty; it is Nothing until the first call publishes an instance.
    ''' </summary>
    Private Shared _empty As Monitor
    Public Shared ReadOnly Property Empty() As Monitor
        Get
            ' Several threads may reach this point together and each build a candidate; only the
            ' compare-and-swap below decides which one is kept.
            If _empty Is Nothing Then
                Dim created As New Monitor()
                With created
                    ' These values mirror the dictionary constructor's fallbacks: String.Empty for
                    ' strings, MinValue for Int32 and Int64, False for Boolean and
                    ' MxConstants.DATETIME_NULL for dates.
                    .Entity = String.Empty
                    .EntityID = Int32.MinValue
                    .EntityIDs = String.Empty
                    .ServiceType = String.Empty
                    .ServiceFunction = String.Empty
                    .Status = Int32.MinValue
                    .RawValue = String.Empty
                    .WarningMaxThreshold = Int64.MinValue
                    .WarningMinThreshold = Int64.MinValue
                    .ErrorMaxThreshold = Int64.MinValue
                    .ErrorMinThreshold = Int64.MinValue
                    .AlarmType = Int32.MinValue
                    .InUse = False
                    .RestrictToTradingTimes = False
                    .AlarmActive = Int32.MinValue
                    .ReactivateAlarm = MxConstants.DATETIME_NULL
                    .AlarmWarningRepeatHours = Int32.MinValue
                    .AlarmErrorRepeatHours = Int32.MinValue
                    .AlertLastSent = MxConstants.DATETIME_NULL
                    .TimeZoneType = Int32.MinValue
                    .MaxStatusL1 = Int32.MinValue
                    .MaxStatusL2 = Int32.MinValue

                End With
                ' Stores created only while _empty is still Nothing. If another thread has already
                ' stored its instance, this candidate is discarded and the earlier one stays.
                System.Threading.Interlocked.CompareExchange(_empty, created, Nothing)
            End If

            ' Reads the field again rather than returning created, so every caller receives the
            ' instance that won the compare-and-swap.
            Return _empty
        End Get
    End Property
End Class
