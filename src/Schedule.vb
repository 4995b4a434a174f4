' Maps one schedule settings record between data sources and a change-tracked object, holding 29
' values that arrive from an IDataReader row, an IDictionary or constructor arguments. Each value
' has a field, a property and a name string, and the same name is used as the reader column, the
' dictionary key, the Items key and the reflected property name. Property setters compare old and
' new values, drop the cached Items dictionary and raise OnPropertyChanged only on a real change,
' so Items is always rebuilt from current fields. Missing numeric values take the type's MinValue,
' which is the same value the shared Empty instance uses.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

''' <summary>
''' Marked serializable and derived from EntityBase, which supplies OnPropertyChanged and declares
''' the overridable Items dictionary that this class fills. Every value lives in a private field so
''' that constructors can set state without raising change notifications.
''' </summary>
<System.Serializable()> _
Public Class Schedule
    Inherits EntityBase

#Region "Member Fields"

    ''' <summary>
    ''' The backing fields are hidden from the debugger so only the properties appear when
    ''' inspecting an instance. Numeric fields use their type's MinValue to stand for a value that
    ''' was not supplied by the reader or dictionary.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _scheduleID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _historicalWeeks As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _historicalBlockSize As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetLabourCost As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetBlockMinimum As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetBlockMaximum As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetPayDay As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetPayWeek As Decimal
    ''' <summary>
    ''' Byte.MinValue is 0, so a StartDay missing from the source reads the same as a stored 0; the
    ''' other numeric fields use MinValue, which can be told apart from 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _startDay As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _barStyle As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetMinutesDay As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetMinutesWeek As Int32
    ''' <summary>
    ''' This string can end up as Nothing when built from a reader and as String.Empty when built
    ''' from a dictionary or taken from Empty, so code reading it should handle both.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _autoAssignRuleOrder As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _scheduleRule As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetLabourTime As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _scheduleProjection As Int32
    ''' <summary>
    ''' Nothing assigned to a Boolean becomes False in Visual Basic, so a missing ShowGroups or
    ''' TemplateCalculatePayroll cannot be told apart from a stored False.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _showGroups As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetBlockLarge As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetBlockLargeCount As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetMaximumGap As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _templateCalculatePayroll As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _breakRequired As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _breakStart As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _breakDuration As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _breakMiddle As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetManagementHours As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _targetCrewHours As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _entity As String

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its language default (0, False, Nothing), not at the MinValue markers
    ''' that the reader, dictionary and Empty paths use. An object built here therefore has
    ''' ScheduleID 0, not Int64.MinValue.
    ''' </summary>
    Public Sub New()
        'do nothing
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its field without going through the setters, so no
    ''' OnPropertyChanged is raised and _items stays Nothing until Items is first read. Arguments
    ''' are positional and many share a type, so swapping two Int32 or Double arguments compiles and
    ''' produces wrong data silently.
    ''' </summary>
    Public Sub New(ByVal scheduleID As Int64, _
                ByVal entityID As Int64, _
                ByVal historicalWeeks As Int32, _
                ByVal historicalBlockSize As Int32, _
                ByVal targetLabourCost As Double, _
                ByVal targetBlockMinimum As Int32, _
                ByVal targetBlockMaximum As Int32, _
                ByVal targetPayDay As Decimal, _
                ByVal targetPayWeek As Decimal, _
                ByVal startDay As Byte, _
                ByVal barStyle As Int32, _
                ByVal targetMinutesDay As Int32, _
                ByVal targetMinutesWeek As Int32, _
                ByVal autoAssignRuleOrder As String, _
                ByVal scheduleRule As Int32, _
                ByVal targetLabourTime As Double, _
                ByVal scheduleProjection As Int32, _
                ByVal showGroups As Boolean, _
                ByVal targetBlockLarge As Int32, _
                ByVal targetBlockLargeCount As Int32, _
                ByVal targetMaximumGap As Int32, _
                ByVal templateCalculatePayroll As Boolean, _
                ByVal breakRequired As Int32, _
                ByVal breakStart As Int32, _
                ByVal breakDuration As Int32, _
                ByVal breakMiddle As Int32, _
                ByVal targetManagementHours As Double, _
                ByVal targetCrewHours As Double, _
                ByVal entity As String)
        _scheduleID = scheduleID
        _entityID = entityID
        _historicalWeeks = historicalWeeks
        _historicalBlockSize = historicalBlockSize
        _targetLabourCost = targetLabourCost
        _targetBlockMinimum = targetBlockMinimum
        _targetBlockMaximum = targetBlockMaximum
        _targetPayDay = targetPayDay
        _targetPayWeek = targetPayWeek
        _startDay = startDay
        _barStyle = barStyle
        _targetMinutesDay = targetMinutesDay
        _targetMinutesWeek = targetMinutesWeek
        _autoAssignRuleOrder = autoAssignRuleOrder
        _scheduleRule = scheduleRule
        _targetLabourTime = targetLabourTime
        _scheduleProjection = scheduleProjection
        _showGroups = showGroups
        _targetBlockLarge = targetBlockLarge
        _targetBlockLargeCount = targetBlockLargeCount
        _targetMaximumGap = targetMaximumGap
        _templateCalculatePayroll = templateCalculatePayroll
        _breakRequired = breakRequired
        _breakStart = breakStart
        _breakDuration = breakDuration
        _breakMiddle = breakMiddle
        _targetManagementHours = targetManagementHours
        _targetCrewHours = targetCrewHours
        _entity = entity
    End Sub

    ''' <summary>
    ''' Delegates with closeAfterRead True, so the reader is closed after one row is read. This
    ''' overload suits a single-row result only; to build one Schedule per row in a loop, use the
    ''' two-argument overload with False.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Reads the row the reader is already positioned on; Read is never called here, so the caller
    ''' must have called it and received True first. Each column is looked up by the same name as
    ''' the property, and the last argument of each call is the value used when the column gives
    ''' nothing, matching the markers used by Empty.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        _scheduleID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ScheduleID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _historicalWeeks = DataHelper.TryGetValueFromReader(Of Int32)(reader, "HistoricalWeeks", Int32.MinValue)
        _historicalBlockSize = DataHelper.TryGetValueFromReader(Of Int32)(reader, "HistoricalBlockSize", Int32.MinValue)
        _targetLabourCost = DataHelper.TryGetValueFromReader(Of Double)(reader, "TargetLabourCost", Double.MinValue)
        _targetBlockMinimum = DataHelper.TryGetValueFromReader(Of Int32)(reader, "TargetBlockMinimum", Int32.MinValue)
        _targetBlockMaximum = DataHelper.TryGetValueFromReader(Of Int32)(reader, "TargetBlockMaximum", Int32.MinValue)
        _targetPayDay = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TargetPayDay", Decimal.MinValue)
        _targetPayWeek = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TargetPayWeek", Decimal.MinValue)
        _startDay = DataHelper.TryGetValueFromReader(Of Byte)(reader, "StartDay", Byte.MinValue)
        _barStyle = DataHelper.TryGetValueFromReader(Of Int32)(reader, "BarStyle", Int32.MinValue)
        _targetMinutesDay = DataHelper.TryGetValueFromReader(Of Int32)(reader, "TargetMinutesDay", Int32.MinValue)
        _targetMinutesWeek = DataHelper.TryGetValueFromReader(Of Int32)(reader, "TargetMinutesWeek", Int32.MinValue)
        ' Missing text columns fall back to Nothing here, whereas the dictionary constructor falls
        ' back to String.Empty for the same keys.
        _autoAssignRuleOrder = DataHelper.TryGetValueFromReader(Of String)(reader, "AutoAssignRuleOrder", Nothing)
        _scheduleRule = DataHelper.TryGetValueFromReader(Of Int32)(reader, "ScheduleRule", Int32.MinValue)
        _targetLabourTime = DataHelper.TryGetValueFromReader(Of Double)(reader, "TargetLabourTime", Double.MinValue)
        _scheduleProjection = DataHelper.TryGetValueFromReader(Of Int32)(reader, "ScheduleProjection", Int32.MinValue)
        ' The Nothing fallback for a Boolean is False, so absent flags read as off.
        _showGroups = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowGroups", Nothing)
        _targetBlockLarge = DataHelper.TryGetValueFromReader(Of Int32)(reader, "TargetBlockLarge", Int32.MinValue)
        _targetBlockLargeCount = DataHelper.TryGetValueFromReader(Of Int32)(reader, "TargetBlockLargeCount", Int32.MinValue)
        _targetMaximumGap = DataHelper.TryGetValueFromReader(Of Int32)(reader, "TargetMaximumGap", Int32.MinValue)
        _templateCalculatePayroll = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "TemplateCalculatePayroll", Nothing)
        _breakRequired = DataHelper.TryGetValueFromReader(Of Int32)(reader, "BreakRequired", Int32.MinValue)
        _breakStart = DataHelper.TryGetValueFromReader(Of Int32)(reader, "BreakStart", Int32.MinValue)
        _breakDuration = DataHelper.TryGetValueFromReader(Of Int32)(reader, "BreakDuration", Int32.MinValue)
        _breakMiddle = DataHelper.TryGetValueFromReader(Of Int32)(reader, "BreakMiddle", Int32.MinValue)
        _targetManagementHours = DataHelper.TryGetValueFromReader(Of Double)(reader, "TargetManagementHours", Double.MinValue)
        _targetCrewHours = DataHelper.TryGetValueFromReader(Of Double)(reader, "TargetCrewHours", Double.MinValue)
        _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        ' Closing happens only after every column has been read, because a closed reader can no
        ' longer supply values.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the same state from a non-generic IDictionary whose keys are the property names, for
    ''' example a dictionary holding only "ScheduleID" -&gt; 42 gives ScheduleID 42 and every other
    ''' numeric value at its MinValue. No change notification is raised and _items stays empty until
    ''' read.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _scheduleID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ScheduleID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _historicalWeeks = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "HistoricalWeeks", Int32.MinValue)
        _historicalBlockSize = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "HistoricalBlockSize", Int32.MinValue)
        _targetLabourCost = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TargetLabourCost", Double.MinValue)
        _targetBlockMinimum = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TargetBlockMinimum", Int32.MinValue)
        _targetBlockMaximum = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TargetBlockMaximum", Int32.MinValue)
        _targetPayDay = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TargetPayDay", Decimal.MinValue)
        _targetPayWeek = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TargetPayWeek", Decimal.MinValue)
        _startDay = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "StartDay", Byte.MinValue)
        _barStyle = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "BarStyle", Int32.MinValue)
        _targetMinutesDay = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TargetMinutesDay", Int32.MinValue)
        _targetMinutesWeek = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TargetMinutesWeek", Int32.MinValue)
        ' Unlike the reader path, a missing string becomes String.Empty, which matches the value
        ' Empty assigns to the same property.
        _autoAssignRuleOrder = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AutoAssignRuleOrder", String.Empty)
        _scheduleRule = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ScheduleRule", Int32.MinValue)
        _targetLabourTime = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TargetLabourTime", Double.MinValue)
        _scheduleProjection = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ScheduleProjection", Int32.MinValue)
        _showGroups = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowGroups", Nothing)
        _targetBlockLarge = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TargetBlockLarge", Int32.MinValue)
        _targetBlockLargeCount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TargetBlockLargeCount", Int32.MinValue)
        _targetMaximumGap = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TargetMaximumGap", Int32.MinValue)
        _templateCalculatePayroll = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "TemplateCalculatePayroll", Nothing)
        _breakRequired = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "BreakRequired", Int32.MinValue)
        _breakStart = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "BreakStart", Int32.MinValue)
        _breakDuration = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "BreakDuration", Int32.MinValue)
        _breakMiddle = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "BreakMiddle", Int32.MinValue)
        _targetManagementHours = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TargetManagementHours", Double.MinValue)
        _targetCrewHours = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TargetCrewHours", Double.MinValue)
        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
    End Sub

#End Region

#Region "Private Members"

    ''' <summary>
    ''' Lazily built snapshot of all values keyed by property name. It is Nothing after construction
    ''' and after any setter changes a value, and Items rebuilds it on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Every property below follows the same pattern: the getter returns the field, and the setter
    ''' acts only when the new value differs. When it does, the setter stores the field first, then
    ''' clears the cache, and then notifies, so a change handler that reads Items gets a dictionary
    ''' rebuilt with the new value.
    ''' </summary>
    Public Overridable Property ScheduleID() As Int64
        Get
            Return _scheduleID
        End Get
        Set(ByVal value As Int64)
            If _scheduleID <> value Then
                _scheduleID = value
                ' Dropping the cache is what keeps Items in step with the fields; a setter that
                ' skipped this line would leave Items reporting the old value.
                _items = Nothing
                ' The string passed must match the property name exactly, since listeners receive
                ' only this text to identify what changed.
                Me.OnPropertyChanged("ScheduleID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            If _entityID <> value Then
                _entityID = value
                _items = Nothing
                Me.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property HistoricalWeeks() As Int32
        Get
            Return _historicalWeeks
        End Get
        Set(ByVal value As Int32)
            If _historicalWeeks <> value Then
                _historicalWeeks = value
                _items = Nothing
                Me.OnPropertyChanged("HistoricalWeeks")
            End If
        End Set
    End Property

    Public Overridable Property HistoricalBlockSize() As Int32
        Get
            Return _historicalBlockSize
        End Get
        Set(ByVal value As Int32)
            If _historicalBlockSize <> value Then
                _historicalBlockSize = value
                _items = Nothing
                Me.OnPropertyChanged("HistoricalBlockSize")
            End If
        End Set
    End Property

    Public Overridable Property TargetLabourCost() As Double
        Get
            Return _targetLabourCost
        End Get
        Set(ByVal value As Double)
            ' Double.Equals is used in place of <>, which matters for NaN: NaN <> NaN is always
            ' True, but NaN.Equals(NaN) is True, so setting NaN twice raises the change only the
            ' first time.
            If Not _targetLabourCost.Equals(value) Then
                _targetLabourCost = value
                _items = Nothing
                Me.OnPropertyChanged("TargetLabourCost")
            End If
        End Set
    End Property

    Public Overridable Property TargetBlockMinimum() As Int32
        Get
            Return _targetBlockMinimum
        End Get
        Set(ByVal value As Int32)
            If _targetBlockMinimum <> value Then
                _targetBlockMinimum = value
                _items = Nothing
                Me.OnPropertyChanged("TargetBlockMinimum")
            End If
        End Set
    End Property

    Public Overridable Property TargetBlockMaximum() As Int32
        Get
            Return _targetBlockMaximum
        End Get
        Set(ByVal value As Int32)
            If _targetBlockMaximum <> value Then
                _targetBlockMaximum = value
                _items = Nothing
                Me.OnPropertyChanged("TargetBlockMaximum")
            End If
        End Set
    End Property

    Public Overridable Property TargetPayDay() As Decimal
        Get
            Return _targetPayDay
        End Get
        Set(ByVal value As Decimal)
            ' Decimal comparison is numeric, so changing 1.0D to 1.00D counts as no change and
            ' raises nothing, even though the stored scale differs.
            If _targetPayDay <> value Then
                _targetPayDay = value
                _items = Nothing
                Me.OnPropertyChanged("TargetPayDay")
            End If
        End Set
    End Property

    Public Overridable Property TargetPayWeek() As Decimal
        Get
            Return _targetPayWeek
        End Get
        Set(ByVal value As Decimal)
            If _targetPayWeek <> value Then
                _targetPayWeek = value
                _items = Nothing
                Me.OnPropertyChanged("TargetPayWeek")
            End If
        End Set
    End Property

    Public Overridable Property StartDay() As Byte
        Get
            Return _startDay
        End Get
        Set(ByVal value As Byte)
            ' Both sides are Byte, so any value from 0 to 255 is accepted; nothing here checks it
            ' against a range of days.
            If _startDay <> value Then
                _startDay = value
                _items = Nothing
                Me.OnPropertyChanged("StartDay")
            End If
        End Set
    End Property

    Public Overridable Property BarStyle() As Int32
        Get
            Return _barStyle
        End Get
        Set(ByVal value As Int32)
            If _barStyle <> value Then
                _barStyle = value
                _items = Nothing
                Me.OnPropertyChanged("BarStyle")
            End If
        End Set
    End Property

    Public Overridable Property TargetMinutesDay() As Int32
        Get
            Return _targetMinutesDay
        End Get
        Set(ByVal value As Int32)
            If _targetMinutesDay <> value Then
                _targetMinutesDay = value
                _items = Nothing
                Me.OnPropertyChanged("TargetMinutesDay")
            End If
        End Set
    End Property

    Public Overridable Property TargetMinutesWeek() As Int32
        Get
            Return _targetMinutesWeek
        End Get
        Set(ByVal value As Int32)
            If _targetMinutesWeek <> value Then
                _targetMinutesWeek = value
                _items = Nothing
                Me.OnPropertyChanged("TargetMinutesWeek")
            End If
        End Set
    End Property

    Public Overridable Property AutoAssignRuleOrder() As String
        Get
            Return _autoAssignRuleOrder
        End Get
        Set(ByVal value As String)
            ' The three tests cover Nothing to text, text to different text, and text to Nothing,
            ' and the Is Nothing checks prevent calling Equals on a null field. String.Equals is
            ' ordinal and case-sensitive, so "A" to "a" counts as a change. Nothing to Nothing
            ' does not count as a change, but Nothing to String.Empty does.
            If (_autoAssignRuleOrder Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _autoAssignRuleOrder.Equals(value)) OrElse (value Is Nothing AndAlso _autoAssignRuleOrder IsNot Nothing) Then
                _autoAssignRuleOrder = value
                _items = Nothing
                Me.OnPropertyChanged("AutoAssignRuleOrder")
            End If
        End Set
    End Property

    Public Overridable Property ScheduleRule() As Int32
        Get
            Return _scheduleRule
        End Get
        Set(ByVal value As Int32)
            If _scheduleRule <> value Then
                _scheduleRule = value
                _items = Nothing
                Me.OnPropertyChanged("ScheduleRule")
            End If
        End Set
    End Property

    Public Overridable Property TargetLabourTime() As Double
        Get
            Return _targetLabourTime
        End Get
        Set(ByVal value As Double)
            ' Same Equals comparison as TargetLabourCost, so NaN is treated as equal to itself.
            If Not _targetLabourTime.Equals(value) Then
                _targetLabourTime = value
                _items = Nothing
                Me.OnPropertyChanged("TargetLabourTime")
            End If
        End Set
    End Property

    Public Overridable Property ScheduleProjection() As Int32
        Get
            Return _scheduleProjection
        End Get
        Set(ByVal value As Int32)
            If _scheduleProjection <> value Then
                _scheduleProjection = value
                _items = Nothing
                Me.OnPropertyChanged("ScheduleProjection")
            End If
        End Set
    End Property

    Public Overridable Property ShowGroups() As Boolean
        Get
            Return _showGroups
        End Get
        Set(ByVal value As Boolean)
            ' For Booleans the only change is a flip, so assigning the current value, including
            ' Nothing when already False, raises nothing.
            If _showGroups <> value Then
                _showGroups = value
                _items = Nothing
                Me.OnPropertyChanged("ShowGroups")
            End If
        End Set
    End Property

    Public Overridable Property TargetBlockLarge() As Int32
        Get
            Return _targetBlockLarge
        End Get
        Set(ByVal value As Int32)
            If _targetBlockLarge <> value Then
                _targetBlockLarge = value
                _items = Nothing
                Me.OnPropertyChanged("TargetBlockLarge")
            End If
        End Set
    End Property

    Public Overridable Property TargetBlockLargeCount() As Int32
        Get
            Return _targetBlockLargeCount
        End Get
        Set(ByVal value As Int32)
            If _targetBlockLargeCount <> value Then
                _targetBlockLargeCount = value
                _items = Nothing
                Me.OnPropertyChanged("TargetBlockLargeCount")
            End If
        End Set
    End Property

    Public Overridable Property TargetMaximumGap() As Int32
        Get
            Return _targetMaximumGap
        End Get
        Set(ByVal value As Int32)
            If _targetMaximumGap <> value Then
                _targetMaximumGap = value
                _items = Nothing
                Me.OnPropertyChanged("TargetMaximumGap")
            End If
        End Set
    End Property

    Public Overridable Property TemplateCalculatePayroll() As Boolean
        Get
            Return _templateCalculatePayroll
        End Get
        Set(ByVal value As Boolean)
            If _templateCalculatePayroll <> value Then
                _templateCalculatePayroll = value
                _items = Nothing
                Me.OnPropertyChanged("TemplateCalculatePayroll")
            End If
        End Set
    End Property

    Public Overridable Property BreakRequired() As Int32
        Get
            Return _breakRequired
        End Get
        Set(ByVal value As Int32)
            If _breakRequired <> value Then
                _breakRequired = value
                _items = Nothing
                Me.OnPropertyChanged("BreakRequired")
            End If
        End Set
    End Property

    Public Overridable Property BreakStart() As Int32
        Get
            Return _breakStart
        End Get
        Set(ByVal value As Int32)
            If _breakStart <> value Then
                _breakStart = value
                _items = Nothing
                Me.OnPropertyChanged("BreakStart")
            End If
        End Set
    End Property

    Public Overridable Property BreakDuration() As Int32
        Get
            Return _breakDuration
        End Get
        Set(ByVal value As Int32)
            If _breakDuration <> value Then
                _breakDuration = value
                _items = Nothing
                Me.OnPropertyChanged("BreakDuration")
            End If
        End Set
    End Property

    Public Overridable Property BreakMiddle() As Int32
        Get
            Return _breakMiddle
        End Get
        Set(ByVal value As Int32)
            If _breakMiddle <> value Then
                _breakMiddle = value
                _items = Nothing
                Me.OnPropertyChanged("BreakMiddle")
            End If
        End Set
    End Property

    Public Overridable Property TargetManagementHours() As Double
        Get
            Return _targetManagementHours
        End Get
        Set(ByVal value As Double)
            ' Uses Equals for the same NaN reason as the other Double properties.
            If Not _targetManagementHours.Equals(value) Then
                _targetManagementHours = value
                _items = Nothing
                Me.OnPropertyChanged("TargetManagementHours")
            End If
        End Set
    End Property

    Public Overridable Property TargetCrewHours() As Double
        Get
            Return _targetCrewHours
        End Get
        Set(ByVal value As Double)
            If Not _targetCrewHours.Equals(value) Then
                _targetCrewHours = value
                _items = Nothing
                Me.OnPropertyChanged("TargetCrewHours")
            End If
        End Set
    End Property

    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' Same null-aware comparison as AutoAssignRuleOrder; assigning String.Empty to a
            ' reader-built object whose Entity is Nothing counts as a change and raises the event.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                Me.OnPropertyChanged("Entity")
            End If
        End Set
    End Property

#End Region

#Region "Aggregation Properties"

    ''' <summary>
    ''' Excluded from XML serialization because it only repeats the field values under their names.
    ''' The dictionary is built on demand from the fields, so it reflects every value set through
    ''' the constructors or the setters.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' The build runs on the first read after construction or after any setter cleared the
            ' cache; later reads reuse the same dictionary.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ScheduleID", _scheduleID)
                _items.Add("EntityID", _entityID)
                _items.Add("HistoricalWeeks", _historicalWeeks)
                _items.Add("HistoricalBlockSize", _historicalBlockSize)
                _items.Add("TargetLabourCost", _targetLabourCost)
                _items.Add("TargetBlockMinimum", _targetBlockMinimum)
                _items.Add("TargetBlockMaximum", _targetBlockMaximum)
                _items.Add("TargetPayDay", _targetPayDay)
                _items.Add("TargetPayWeek", _targetPayWeek)
                _items.Add("StartDay", _startDay)
                _items.Add("BarStyle", _barStyle)
                _items.Add("TargetMinutesDay", _targetMinutesDay)
                _items.Add("TargetMinutesWeek", _targetMinutesWeek)
                ' Values are boxed as they stand at build time; string entries may hold Nothing
                ' after a reader-based construction.
                _items.Add("AutoAssignRuleOrder", _autoAssignRuleOrder)
                _items.Add("ScheduleRule", _scheduleRule)
                _items.Add("TargetLabourTime", _targetLabourTime)
                _items.Add("ScheduleProjection", _scheduleProjection)
                _items.Add("ShowGroups", _showGroups)
                _items.Add("TargetBlockLarge", _targetBlockLarge)
                _items.Add("TargetBlockLargeCount", _targetBlockLargeCount)
                _items.Add("TargetMaximumGap", _targetMaximumGap)
                _items.Add("TemplateCalculatePayroll", _templateCalculatePayroll)
                _items.Add("BreakRequired", _breakRequired)
                _items.Add("BreakStart", _breakStart)
                _items.Add("BreakDuration", _breakDuration)
                _items.Add("BreakMiddle", _breakMiddle)
                _items.Add("TargetManagementHours", _targetManagementHours)
                _items.Add("TargetCrewHours", _targetCrewHours)
                _items.Add("Entity", _entity)
            End If
            ' The cached dictionary itself is returned, so entries a caller adds or changes stay
            ' visible to later reads until a setter clears the cache.
            Return _items
        End Get
    End Property

#End Region

#Region "Static Methods and Static Properties"

    ''' <summary>
    ''' Holds the single shared Empty instance once created.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As Schedule

    ''' <summary>
    ''' Creates the shared instance on first use and returns that same object on every later call.
    ''' Because it is shared and its setters are public, a change made through one reference is seen
    ''' by every caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As Schedule
        Get
            If _empty Is Nothing Then
                ' Values are assigned through the property setters, so each value that differs
                ' from the field default raises OnPropertyChanged on this new instance and clears
                ' its cache.
                Dim emptyInstance As New Schedule
                With emptyInstance
                    .ScheduleID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .HistoricalWeeks = Int32.MinValue
                    .HistoricalBlockSize = Int32.MinValue
                    .TargetLabourCost = Double.MinValue
                    .TargetBlockMinimum = Int32.MinValue
                    .TargetBlockMaximum = Int32.MinValue
                    .TargetPayDay = Decimal.MinValue
                    .TargetPayWeek = Decimal.MinValue
                    ' Byte.MinValue is 0, the field's default, so this setter sees no change and
                    ' raises nothing.
                    .StartDay = Byte.MinValue
                    .BarStyle = Int32.MinValue
                    .TargetMinutesDay = Int32.MinValue
                    .TargetMinutesWeek = Int32.MinValue
                    ' Going from the default Nothing to String.Empty counts as a change in the
                    ' null-aware setter, so the value stored really is String.Empty.
                    .AutoAssignRuleOrder = String.Empty
                    .ScheduleRule = Int32.MinValue
                    .TargetLabourTime = Double.MinValue
                    .ScheduleProjection = Int32.MinValue
                    ' Nothing here means False, which is already the field value, so no change is
                    ' raised; the same holds for TemplateCalculatePayroll.
                    .ShowGroups = Nothing
                    .TargetBlockLarge = Int32.MinValue
                    .TargetBlockLargeCount = Int32.MinValue
                    .TargetMaximumGap = Int32.MinValue
                    .TemplateCalculatePayroll = Nothing
                    .BreakRequired = Int32.MinValue
                    .BreakStart = Int32.MinValue
                    .BreakDuration = Int32.MinValue
                    .BreakMiddle = Int32.MinValue
                    .TargetManagementHours = Double.MinValue
                    .TargetCrewHours = Double.MinValue
                    .Entity = String.Empty
                End With
                ' The shared field is assigned only after every value has been set, so the cached
                ' field never points at a partly populated instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns a new collection on each call, filled by reflecting over the public properties in
    ''' the same order as the fields and Items keys. GetProperty returns Nothing when no public
    ''' property has the given name, so renaming a property without updating its string here adds a
    ''' Nothing entry and no error.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
        With GetType(Schedule)
            pic.Add(.GetProperty("ScheduleID"))
            pic.Add(.GetProperty("EntityID"))
            pic.Add(.GetProperty("HistoricalWeeks"))
            pic.Add(.GetProperty("HistoricalBlockSize"))
            pic.Add(.GetProperty("TargetLabourCost"))
            pic.Add(.GetProperty("TargetBlockMinimum"))
            pic.Add(.GetProperty("TargetBlockMaximum"))
            pic.Add(.GetProperty("TargetPayDay"))
            pic.Add(.GetProperty("TargetPayWeek"))
            pic.Add(.GetProperty("StartDay"))
            pic.Add(.GetProperty("BarStyle"))
            pic.Add(.GetProperty("TargetMinutesDay"))
            pic.Add(.GetProperty("TargetMinutesWeek"))
            pic.Add(.GetProperty("AutoAssignRuleOrder"))
            pic.Add(.GetProperty("ScheduleRule"))
            pic.Add(.GetProperty("TargetLabourTime"))
            pic.Add(.GetProperty("ScheduleProjection"))
            pic.Add(.GetProperty("ShowGroups"))
            pic.Add(.GetProperty("TargetBlockLarge"))
            pic.Add(.GetProperty("TargetBlockLargeCount"))
            pic.Add(.GetProperty("TargetMaximumGap"))
            pic.Add(.GetProperty("TemplateCalculatePayroll"))
            pic.Add(.GetProperty("BreakRequired"))
            pic.Add(.GetProperty("BreakStart"))
            pic.Add(.GetProperty("BreakDuration"))
            pic.Add(.GetProperty("BreakMiddle"))
            pic.Add(.GetProperty("TargetManagementHours"))
            pic.Add(.GetProperty("TargetCrewHours"))
            pic.Add(.GetProperty("Entity"))
        End With
        Return pic
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, since reader column names and property names
    ''' are identical for this type; each call builds a new collection.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region
End Class
