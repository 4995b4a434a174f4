' Holds one day rule for an entity and derives business-day dates and day-shift marker settings
' from its start and end times and continuity mode. An instance is filled from explicit values, a
' DataRow, an IDataReader or a dictionary, and the loaders substitute minimum values, a null date
' constant or zero enums for absent columns. Each property setter that changes a value clears the
' cached Items dictionary and raises a change notification, so the next read of Items rebuilds it
' from current fields. Empty lazily builds one shared instance holding those default values.
' PropertyInformation reflects over the same fourteen properties that Items exposes.
Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

#Region "MxDayRule Class"
''' <summary>
''' Marked serializable; the Items cache property is excluded from XML serialization, so only the
''' plain properties travel.
''' </summary>
<System.SerializableAttribute()> Public Class MxDayRule
  Inherits Brinofen.Common.Domain.EntityBase

  ''' <summary>
  ''' Named values start at 1; the loading constructors and Empty use 0 as the unset value, which
  ''' matches no named member.
  ''' </summary>
  Public Enum RuleType As Short
    Auto = 1
    FromPOS = 2
  End Enum
  ''' <summary>
  ''' Selects the marker kind in MarkerType: StartToStart gives DayOpen, and every other value,
  ''' including an unset 0, gives DayClose.
  ''' </summary>
  Public Enum ContinuousType As Short
    StartToStart = 1
    EndToEnd = 2
  End Enum
  Public Enum DayType As Byte
    TradingDay = 1
    NonTradingDay = 2
  End Enum
  ''' <summary>
  ''' As with the other enums, 0 is the unset value assigned when a source lacks the column.
  ''' </summary>
  Public Enum CalendarDayRuleType As Short
    UseFirstDay = 1			' Use first day of business day in which it starts
    UseLastDay = 2			' Use last day of business day in which it falls
    UseMidPointStartBias = 3		' Use day of business day where mid point falls (biased to start day in case of a tie)
    UseMidPointEndBias = 4			' Use day of business day where mid point falls (biased to end day in case of a tie)
    UsePosCalendarDay = 5			' Use first day of business day if CalendarDayOffset less than business day start hour per MxDayRule; use last day if >= business day start hour.
    UsePosCalendarDayExtended = 6			' Use last trading day which CalendarDayOffset
  End Enum

  ''' <summary>
  ''' Decided only by Continuous, with no other input; MarkerOffset relies on this to decide whether
  ''' a morning end hour rolls into the next day.
  ''' </summary>
  Public Function MarkerType() As MxDayShiftMarker.MxMarkerType
    If Continuous = ContinuousType.StartToStart Then
      Return MxDayShiftMarker.MxMarkerType.DayOpen
    Else
      Return MxDayShiftMarker.MxMarkerType.DayClose
    End If
  End Function

  ''' <summary>
  ''' Yields the marker hour counted from the start of the business day. For example, EndTime 03:30
  ''' with EndToEnd gives 3 + 24 = 27, while the same time with StartToStart gives 3. EndTime 18:00
  ''' gives 18 in either mode. Minutes are ignored.
  ''' </summary>
  Public ReadOnly Property MarkerOffset() As Integer
    Get
      Dim times As Integer = EndTime.Hour
      ' A close before noon is treated as falling after midnight of the following calendar day, so
      ' 24 is added. Because `And` does not short-circuit, MarkerType is called even when the hour
      ' is 12 or later.
      If EndTime.Hour < 12 And MarkerType() = MxDayShiftMarker.MxMarkerType.DayClose Then times = times + 24
      Return times
    End Get
  End Property

  ''' <summary>
  ''' Maps a timestamp to the business day it belongs to, using only the hour of StartTime. With a
  ''' start hour of 6, 2024-03-10 02:00 returns 2024-03-09, and 2024-03-10 07:00 returns 2024-03-10.
  ''' The result is always a midnight date.
  ''' </summary>
  Public Function GetBusinessDay(ByVal tradingTime As Date) As Date
    ' Strips the time of day so that adding the start hour yields that calendar day's business-day
    ' boundary.
    Dim bizTime As New Date(tradingTime.Year, tradingTime.Month, tradingTime.Day)
    ' The comparison is strict, so a timestamp exactly on the start hour belongs to the new day.
    ' StartTime minutes are dropped, so a start of 06:45 still splits at 06:00.
    If tradingTime < bizTime.AddHours(StartTime.Hour) Then
      Return bizTime.AddDays(-1)
    Else
      Return bizTime
    End If
  End Function

#Region "MxDayRule Standard Properties"

  ''' <summary>
  ''' Not set by any constructor here, and it is left out of Items and PropertyInformation, so it is
  ''' neither cached nor reflected.
  ''' </summary>
  Public IsNew As Boolean = False
  ''' <summary>
  ''' Backing fields are hidden from debugger windows, so only the public properties appear there.
  ''' Constructors write these fields directly and bypass the setters.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mXDayRulesID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _type As RuleType
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startTime As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endTime As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _continuous As ContinuousType
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daysInAdvance As Short
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxShiftsPerDay As Short
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _calendarDayRule As CalendarDayRuleType
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shiftNames As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _calendarDayOffset As Short
  ''' <summary>
  ''' Only these two fields and IsNew have explicit initializers. The parameterless constructor
  ''' leaves every other field at its type default, such as 0 or Nothing, not the minimum values
  ''' Empty uses.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _populateMissingMarkers As Boolean = False
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _priorDaysToFix As Short = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hoursDelayToPopulate As Short

  ''' <summary>
  ''' Every property below follows the same setter pattern: assign only when the value differs, then
  ''' drop the Items snapshot and raise OnPropertyChanged with the property name.
  ''' </summary>
  Public Overridable Property MXDayRulesID() As Long
    Get
      Return _mXDayRulesID
    End Get
    Set(ByVal value As Long)
      ' For a value type the boxed value is never Nothing, so the condition reduces to `Not
      ' _mXDayRulesID.Equals(value)`. Assigning the current value therefore raises no
      ' notification.
      If (CObj(_mXDayRulesID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _mXDayRulesID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mXDayRulesID) IsNot Nothing)) Then
        _mXDayRulesID = value
        ' Items holds copies of the field values taken when it was built, so it must be discarded
        ' here or it would keep returning the old value.
        _items = Nothing
        OnPropertyChanged("MXDayRulesID")
      End If
    End Set
  End Property

  Public Overridable Property EntityID() As Long
    Get
      Return _entityID
    End Get
    Set(ByVal value As Long)
      If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
        _entityID = value
        _items = Nothing
        OnPropertyChanged("EntityID")
      End If
    End Set
  End Property

  Public Overridable Property Type() As RuleType
    Get
      Return _type
    End Get
    Set(ByVal value As RuleType)
      If (CObj(_type) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_type) IsNot Nothing)) Then
        _type = value
        _items = Nothing
        OnPropertyChanged("Type")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Only the hour is read by GetBusinessDay; the date part and minutes are stored and cached but
  ''' not used by the shown logic.
  ''' </summary>
  Public Overridable Property StartTime() As DateTime
    Get
      Return _startTime
    End Get
    Set(ByVal value As DateTime)
      If (CObj(_startTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _startTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_startTime) IsNot Nothing)) Then
        _startTime = value
        _items = Nothing
        OnPropertyChanged("StartTime")
      End If
    End Set
  End Property

  ''' <summary>
  ''' MarkerOffset reads only its hour, and adds 24 when that hour is before noon and the rule ends
  ''' on a close marker.
  ''' </summary>
  Public Overridable Property EndTime() As DateTime
    Get
      Return _endTime
    End Get
    Set(ByVal value As DateTime)
      If (CObj(_endTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _endTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endTime) IsNot Nothing)) Then
        _endTime = value
        _items = Nothing
        OnPropertyChanged("EndTime")
      End If
    End Set
  End Property

  Public Overridable Property Continuous() As ContinuousType
    Get
      Return _continuous
    End Get
    Set(ByVal value As ContinuousType)
      If (CObj(_continuous) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _continuous.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_continuous) IsNot Nothing)) Then
        _continuous = value
        _items = Nothing
        OnPropertyChanged("Continuous")
      End If
    End Set
  End Property

  Public Overridable Property DaysInAdvance() As Short
    Get
      Return _daysInAdvance
    End Get
    Set(ByVal value As Short)
      If (CObj(_daysInAdvance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _daysInAdvance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_daysInAdvance) IsNot Nothing)) Then
        _daysInAdvance = value
        _items = Nothing
        OnPropertyChanged("DaysInAdvance")
      End If
    End Set
  End Property

  Public Overridable Property MaxShiftsPerDay() As Short
    Get
      Return _maxShiftsPerDay
    End Get
    Set(ByVal value As Short)
      If (CObj(_maxShiftsPerDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _maxShiftsPerDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_maxShiftsPerDay) IsNot Nothing)) Then
        _maxShiftsPerDay = value
        _items = Nothing
        OnPropertyChanged("MaxShiftsPerDay")
      End If
    End Set
  End Property

  Public Overridable Property CalendarDayRule() As CalendarDayRuleType
    Get
      Return _calendarDayRule
    End Get
    Set(ByVal value As CalendarDayRuleType)
      If (CObj(_calendarDayRule) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _calendarDayRule.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_calendarDayRule) IsNot Nothing)) Then
        _calendarDayRule = value
        _items = Nothing
        OnPropertyChanged("CalendarDayRule")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The only reference-typed property, so the setter checks for Nothing on both sides before
  ''' calling Equals, which is case-sensitive.
  ''' </summary>
  Public Overridable Property ShiftNames() As String
    Get
      Return _shiftNames
    End Get
    Set(ByVal value As String)
      ' If both the old and new values are Nothing, no branch is true and nothing is raised. A
      ' non-null old value is compared by Equals, which returns False for a Nothing argument, so
      ' clearing the value also counts as a change.
      If (_shiftNames Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _shiftNames.Equals(value)) OrElse (value Is Nothing AndAlso _shiftNames IsNot Nothing)) Then
        _shiftNames = value
        _items = Nothing
        OnPropertyChanged("ShiftNames")
      End If
    End Set
  End Property

  Public Overridable Property CalendarDayOffset() As Short
    Get
      Return _calendarDayOffset
    End Get
    Set(ByVal value As Short)
      If (CObj(_calendarDayOffset) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _calendarDayOffset.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_calendarDayOffset) IsNot Nothing)) Then
        _calendarDayOffset = value
        _items = Nothing
        OnPropertyChanged("CalendarDayOffset")
      End If
    End Set
  End Property

  Public Overridable Property PopulateMissingMarkers() As Boolean
    Get
      Return _populateMissingMarkers
    End Get
    Set(ByVal value As Boolean)
      If (CObj(_populateMissingMarkers) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _populateMissingMarkers.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_populateMissingMarkers) IsNot Nothing)) Then
        _populateMissingMarkers = value
        _items = Nothing
        OnPropertyChanged("PopulateMissingMarkers")
      End If
    End Set
  End Property

  Public Overridable Property PriorDaysToFix() As Short
    Get
      Return _priorDaysToFix
    End Get
    Set(ByVal value As Short)
      If (CObj(_priorDaysToFix) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _priorDaysToFix.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_priorDaysToFix) IsNot Nothing)) Then
        _priorDaysToFix = value
        _items = Nothing
        OnPropertyChanged("PriorDaysToFix")
      End If
    End Set
  End Property

  Public Overridable Property HoursDelayToPopulate() As Short
    Get
      Return _hoursDelayToPopulate
    End Get
    Set(ByVal value As Short)
      If (CObj(_hoursDelayToPopulate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _hoursDelayToPopulate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_hoursDelayToPopulate) IsNot Nothing)) Then
        _hoursDelayToPopulate = value
        _items = Nothing
        OnPropertyChanged("HoursDelayToPopulate")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Leaves fields at their language defaults and _items as Nothing. Values assigned later through
  ''' the setters raise notifications.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Assigns all fourteen fields directly, so no change notifications fire. _items is still
  ''' Nothing, so the first Items read reflects these values.
  ''' </summary>
  Public Sub New(ByVal mXDayRulesID As Long, ByVal entityID As Long, ByVal type As RuleType, ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal continuous As ContinuousType, ByVal daysInAdvance As Short, ByVal maxShiftsPerDay As Short, ByVal calendarDayRule As CalendarDayRuleType, ByVal shiftNames As String, ByVal calendarDayOffset As Short, ByVal populateMissingMarkers As Boolean, ByVal priorDaysToFix As Short, ByVal hoursDelayToPopulate As Short)
    _mXDayRulesID = mXDayRulesID
    _entityID = entityID
    _type = type
    _startTime = startTime
    _endTime = endTime
    _continuous = continuous
    _daysInAdvance = daysInAdvance
    _maxShiftsPerDay = maxShiftsPerDay
    _calendarDayRule = calendarDayRule
    _shiftNames = shiftNames
    _calendarDayOffset = calendarDayOffset
    _populateMissingMarkers = populateMissingMarkers
    _priorDaysToFix = priorDaysToFix
    _hoursDelayToPopulate = hoursDelayToPopulate
  End Sub

  ''' <summary>
  ''' Each column falls back to the supplied default when it cannot be read: Long.MinValue,
  ''' Short.MinValue, the null date constant, enum 0, False or Nothing.
  ''' </summary>
  Public Sub New(ByVal row As DataRow)
    _mXDayRulesID = DataHelper.TryGetValueFromRow(row, "MXDayRulesID", Long.MinValue)
    _entityID = DataHelper.TryGetValueFromRow(row, "EntityID", Long.MinValue)
    _type = DataHelper.TryGetValueFromRow(row, "Type", CType(0, RuleType))
    _startTime = DataHelper.TryGetValueFromRow(row, "StartTime", MxConstants.DATETIME_NULL)
    _endTime = DataHelper.TryGetValueFromRow(row, "EndTime", MxConstants.DATETIME_NULL)
    _continuous = DataHelper.TryGetValueFromRow(row, "Continuous", CType(0, ContinuousType))
    _daysInAdvance = DataHelper.TryGetValueFromRow(row, "DaysInAdvance", Short.MinValue)
    _maxShiftsPerDay = DataHelper.TryGetValueFromRow(row, "MaxShiftsPerDay", Short.MinValue)
    _calendarDayRule = DataHelper.TryGetValueFromRow(row, "CalendarDayRule", CType(0, CalendarDayRuleType))
    ' From a row or reader a missing ShiftNames becomes Nothing, whereas the dictionary
    ' constructor and Empty use String.Empty.
    _shiftNames = DataHelper.TryGetValueFromRow(row, "ShiftNames", DirectCast(Nothing, String))
    _calendarDayOffset = DataHelper.TryGetValueFromRow(row, "CalendarDayOffset", Short.MinValue)
    _populateMissingMarkers = DataHelper.TryGetValueFromRow(row, "PopulateMissingMarkers", False)
    ' PriorDaysToFix defaults to 0 here and in every other loader, unlike the other Short fields,
    ' which default to Short.MinValue.
    _priorDaysToFix = DataHelper.TryGetValueFromRow(row, "PriorDaysToFix", CType(0, Short))
    _hoursDelayToPopulate = DataHelper.TryGetValueFromRow(row, "HoursDelayToPopulate", Short.MinValue)
  End Sub

  ''' <summary>
  ''' Closes the reader after reading, so it is unsuitable when iterating several records from one
  ''' reader. Use the two-argument overload with False there.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads the reader's current record. The caller is responsible for positioning the reader on a
  ''' record before construction.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    _mXDayRulesID = DataHelper.TryGetValueFromReader(reader, "MXDayRulesID", Long.MinValue)
    _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
    _type = DataHelper.TryGetValueFromReader(reader, "Type", CType(0, RuleType))
    _startTime = DataHelper.TryGetValueFromReader(reader, "StartTime", MxConstants.DATETIME_NULL)
    _endTime = DataHelper.TryGetValueFromReader(reader, "EndTime", MxConstants.DATETIME_NULL)
    _continuous = DataHelper.TryGetValueFromReader(reader, "Continuous", CType(0, ContinuousType))
    _daysInAdvance = DataHelper.TryGetValueFromReader(reader, "DaysInAdvance", Short.MinValue)
    _maxShiftsPerDay = DataHelper.TryGetValueFromReader(reader, "MaxShiftsPerDay", Short.MinValue)
    _calendarDayRule = DataHelper.TryGetValueFromReader(reader, "CalendarDayRule", CType(0, CalendarDayRuleType))
    _shiftNames = DataHelper.TryGetValueFromReader(reader, "ShiftNames", DirectCast(Nothing, String))
    _calendarDayOffset = DataHelper.TryGetValueFromReader(reader, "CalendarDayOffset", Short.MinValue)
    _populateMissingMarkers = DataHelper.TryGetValueFromReader(reader, "PopulateMissingMarkers", False)
    _priorDaysToFix = DataHelper.TryGetValueFromReader(reader, "PriorDaysToFix", CType(0, Short))
    _hoursDelayToPopulate = DataHelper.TryGetValueFromReader(reader, "HoursDelayToPopulate", Short.MinValue)
    ' Skipped when closeAfterRead is False, leaving the caller to close the reader.
    If closeAfterRead Then reader.Close()
  End Sub

  ''' <summary>
  ''' Keys must match the property names exactly, the same names Items produces, so a dictionary
  ''' from Items round-trips into an equal instance.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    _mXDayRulesID = DataHelper.TryGetValueFromDictionary(dictionary, "MXDayRulesID", Long.MinValue)
    _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
    _type = DataHelper.TryGetValueFromDictionary(dictionary, "Type", CType(0, RuleType))
    _startTime = DataHelper.TryGetValueFromDictionary(dictionary, "StartTime", MxConstants.DATETIME_NULL)
    _endTime = DataHelper.TryGetValueFromDictionary(dictionary, "EndTime", MxConstants.DATETIME_NULL)
    _continuous = DataHelper.TryGetValueFromDictionary(dictionary, "Continuous", CType(0, ContinuousType))
    _daysInAdvance = DataHelper.TryGetValueFromDictionary(dictionary, "DaysInAdvance", Short.MinValue)
    _maxShiftsPerDay = DataHelper.TryGetValueFromDictionary(dictionary, "MaxShiftsPerDay", Short.MinValue)
    _calendarDayRule = DataHelper.TryGetValueFromDictionary(dictionary, "CalendarDayRule", CType(0, CalendarDayRuleType))
    _shiftNames = DataHelper.TryGetValueFromDictionary(dictionary, "ShiftNames", String.Empty)
    _calendarDayOffset = DataHelper.TryGetValueFromDictionary(dictionary, "CalendarDayOffset", Short.MinValue)
    _populateMissingMarkers = DataHelper.TryGetValueFromDictionary(dictionary, "PopulateMissingMarkers", False)
    _priorDaysToFix = DataHelper.TryGetValueFromDictionary(dictionary, "PriorDaysToFix", CType(0, Short))
    _hoursDelayToPopulate = DataHelper.TryGetValueFromDictionary(dictionary, "HoursDelayToPopulate", Short.MinValue)
  End Sub

  ''' <summary>
  ''' Lazily built snapshot of the fourteen field values, keyed by property name. It is reset to
  ''' Nothing by any changing setter.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)
  <System.Xml.Serialization.XmlIgnoreAttribute()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' Rebuilt only when a setter has cleared the cache or nothing has read it yet. Between
      ' changes, callers receive the same dictionary object.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)()
        _items.Add("MXDayRulesID", _mXDayRulesID)
        _items.Add("EntityID", _entityID)
        _items.Add("Type", _type)
        _items.Add("StartTime", _startTime)
        _items.Add("EndTime", _endTime)
        _items.Add("Continuous", _continuous)
        _items.Add("DaysInAdvance", _daysInAdvance)
        _items.Add("MaxShiftsPerDay", _maxShiftsPerDay)
        _items.Add("CalendarDayRule", _calendarDayRule)
        _items.Add("ShiftNames", _shiftNames)
        _items.Add("CalendarDayOffset", _calendarDayOffset)
        _items.Add("PopulateMissingMarkers", _populateMissingMarkers)
        _items.Add("PriorDaysToFix", _priorDaysToFix)
        _items.Add("HoursDelayToPopulate", _hoursDelayToPopulate)
      End If
      Return _items
    End Get
  End Property

  ''' <summary>
  ''' Shared across all callers and built only on first access of Empty.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As MxDayRule
  ''' <summary>
  ''' Returns one shared instance whose fields hold the same defaults the loaders use for missing
  ''' values, except that ShiftNames is String.Empty. Changes made through its setters are seen by
  ''' every later caller.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As MxDayRule
    Get
      If _empty Is Nothing Then
        Dim emptyInstance As New MxDayRule()
        ' Values are assigned through the setters, so each one that differs from the type default
        ' clears the cache and raises OnPropertyChanged on the new instance.
        With emptyInstance
          .MXDayRulesID = Long.MinValue
          .EntityID = Long.MinValue
          .Type = CType(0, RuleType)
          .StartTime = MxConstants.DATETIME_NULL
          .EndTime = MxConstants.DATETIME_NULL
          .Continuous = CType(0, ContinuousType)
          .DaysInAdvance = Short.MinValue
          .MaxShiftsPerDay = Short.MinValue
          .CalendarDayRule = CType(0, CalendarDayRuleType)
          .ShiftNames = String.Empty
          .CalendarDayOffset = Short.MinValue
          .PopulateMissingMarkers = False
          .PriorDaysToFix = CType(0, Short)
          .HoursDelayToPopulate = Short.MinValue
        End With
        ' Published only after every property is set, so a caller finding _empty non-null sees a
        ' fully populated instance on the same thread.
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Builds a fresh collection on each call, in the same order Items uses. GetProperty returns
  ''' Nothing for a name that does not match, so renaming a property requires updating its string
  ''' here.
  ''' </summary>
  Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
    Dim propertyInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection()
    With GetType(MxDayRule)
      propertyInfoCollection.Add(.GetProperty("MXDayRulesID"))
      propertyInfoCollection.Add(.GetProperty("EntityID"))
      propertyInfoCollection.Add(.GetProperty("Type"))
      propertyInfoCollection.Add(.GetProperty("StartTime"))
      propertyInfoCollection.Add(.GetProperty("EndTime"))
      propertyInfoCollection.Add(.GetProperty("Continuous"))
      propertyInfoCollection.Add(.GetProperty("DaysInAdvance"))
      propertyInfoCollection.Add(.GetProperty("MaxShiftsPerDay"))
      propertyInfoCollection.Add(.GetProperty("CalendarDayRule"))
      propertyInfoCollection.Add(.GetProperty("ShiftNames"))
      propertyInfoCollection.Add(.GetProperty("CalendarDayOffset"))
      propertyInfoCollection.Add(.GetProperty("PopulateMissingMarkers"))
      propertyInfoCollection.Add(.GetProperty("PriorDaysToFix"))
      propertyInfoCollection.Add(.GetProperty("HoursDelayToPopulate"))
    End With
    Return propertyInfoCollection
  End Function

  ''' <summary>
  ''' Returns exactly the PropertyInformation list; reader mapping uses the same fourteen
  ''' properties.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function

#End Region

End Class
#End Region
