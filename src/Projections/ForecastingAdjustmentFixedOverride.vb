' Holds one fixed value and one override value for a forecasting adjustment. The values are kept
' as counts when SalesItemID or ItemID is positive, and as amounts otherwise, together with
' reasons, a fixed time window and two flags. Instances are filled from a data reader, a
' dictionary, another instance or positional arguments. On the reader, dictionary and Empty paths,
' numeric fields that are not supplied carry their type's MinValue, and HasFixed and HasOverride
' read those markers to decide which values are set. AddToAdjustmentInfo merges an instance into a
' ForecastingAdjustmentInfo's FixedOverrides list by ForecastingAdjustmentID, and every property
' setter drops the cached Items dictionary so it is rebuilt from current fields.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Serialization
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Projections

  ''' <summary>
  ''' Serializable entity built on EntityBase; it overrides the base class's Items and raises the
  ''' inherited OnPropertyChanged from each setter.
  ''' </summary>
  <Serializable()> _
  Public Class ForecastingAdjustmentFixedOverride
    Inherits EntityBase

    ''' <summary>
    ''' Tells whether a fixed value is set. A positive SalesItemID or ItemID makes this a count
    ''' adjustment, and CountFixed is tested; otherwise AmountFixed is tested. Both 0 and MinValue
    ''' count as not set, so a fix of exactly 0 reads as absent. Example: ItemID 5 and CountFixed 0
    ''' gives False; SalesItemID 0, ItemID Int64.MinValue and AmountFixed 12.5 gives True.
    ''' </summary>
    Public Function HasFixed() As Boolean
      ' The count-or-amount test, repeated in HasOverride and AddToAdjustmentInfo, so all three
      ' must change together. The Int64.MinValue markers for missing IDs are negative and fail it,
      ' which makes such rows amount adjustments.
      If SalesItemID > 0 OrElse ItemID > 0 Then
        'Count advustment
        If (Me.CountFixed = 0 OrElse Me.CountFixed = Double.MinValue) Then
          Return False
        Else
          Return True
        End If
      ElseIf (Me.AmountFixed = 0 OrElse Me.AmountFixed = Decimal.MinValue) Then
        Return False
      End If

      Return True
    End Function

    ''' <summary>
    ''' Same count-or-amount split as HasFixed, but only MinValue means not set, so 0 is a real
    ''' override. Example: an instance from the parameterless constructor has IDs 0 and
    ''' AmountOverride 0, so HasOverride returns True while HasFixed returns False; the Empty
    ''' instance returns False from both.
    ''' </summary>
    Public Function HasOverride() As Boolean
      If SalesItemID > 0 OrElse ItemID > 0 Then
        'Count adjustment
        If Me.CountOverride = Double.MinValue Then
          Return False
        Else
          Return True
        End If
      ElseIf Me.AmountOverride = Decimal.MinValue Then
        Return False
      End If

      Return True
    End Function

    ''' <summary>
    ''' Counts the quarter-hour periods covered by the fixed window. Both times are snapped down to
    ''' a 15-minute boundary, the minute difference is taken and divided by 15. Example: start
    ''' 09:07, end 10:22 become 09:00 and 10:15, 75 minutes, so 5. An end earlier than the start
    ''' gives a negative count. The dates of both times take part in the subtraction, so times on
    ''' different days add a full day's periods per day.
    ''' </summary>
    Public Function GetNumberOfAffectedPeriodsForFixed() As Integer
      Dim startOfDayStart As Date = Me.GetClosestValidMinuteStart(Me.Date, Me.FixedStartTime)
      Dim startOfDayEnd As Date = Me.GetClosestValidMinuteStart(Me.Date, Me.FixedEndTime)

      ' Subtracting two DateTime values gives a TimeSpan over the whole date and time, not just
      ' the time of day.
      Dim minutesSinceStartOfDayStart As Double = (startOfDayEnd - startOfDayStart).TotalMinutes

      Return CInt(minutesSinceStartOfDayStart / 15)
    End Function

    ''' <summary>
    ''' Snaps a time down, never up, to the previous 15-minute boundary of its day by subtracting
    ''' the minutes past that boundary, with seconds counted as fractions. Example: 14:38:30 has
    ''' TotalMinutes 878.5, and 878.5 Mod 15 is 8.5, so the result is 14:30. The date part of the
    ''' time is kept as it is.
    ''' </summary>
    Private Function GetClosestValidMinuteStart(ByVal selectedDate As System.DateTime, ByVal time As Date) As Date
      Dim remainder As Double = (time.TimeOfDay.TotalMinutes Mod 15)

      ' A time already on a boundary has remainder 0 and is returned unchanged.
      If remainder <> 0 Then
        time = time.AddMinutes(-remainder)
      End If

      Return time
    End Function

    ''' <summary>
    ''' Merges this instance into info.FixedOverrides, matched on ForecastingAdjustmentID. With no
    ''' match, this instance is appended. With a match, only the values this instance has set are
    ''' pushed onto the stored entry. SingleOrDefault throws InvalidOperationException if the list
    ''' already holds more than one entry with the same ID. This method keeps IDs unique by
    ''' appending only when none match.
    ''' </summary>
    Public Sub AddToAdjustmentInfo(ByVal info As ForecastingAdjustmentInfo)
      Dim fixedOverride As ForecastingAdjustmentFixedOverride = _
          info.FixedOverrides.Where( _
          Function(x) x.ForecastingAdjustmentID = Me.ForecastingAdjustmentID).SingleOrDefault()

      'If the fixed override already exist in the info, add fixed and adjustment, otherwise just add the fixedoverride
      If fixedOverride Is Nothing Then
        info.FixedOverrides.Add(Me)
      Else
        ' Only the override and fixed values are copied, as counts for a count adjustment and as
        ' amounts otherwise. Reasons, times and the other fields keep the values already held in
        ' info. A value that is not set here leaves the stored one as it is.
        If Me.HasOverride() Then
          ' The count-or-amount choice uses this instance's IDs, not the stored entry's. A
          ' positive SalesItemID or ItemID here writes a count onto the stored entry whatever kind
          ' that entry was.
          If SalesItemID > 0 OrElse ItemID > 0 Then
            ' Assigning through the stored entry's property raises its change notification and
            ' clears its Items cache.
            fixedOverride.CountOverride = Me.CountOverride
          Else
            fixedOverride.AmountOverride = Me.AmountOverride
          End If
        End If

        ' Override and fixed values are checked independently, so an instance carrying only one of
        ' them updates only that one.
        If Me.HasFixed() Then
          If SalesItemID > 0 OrElse ItemID > 0 Then
            fixedOverride.CountFixed = Me.CountFixed
          Else
            fixedOverride.AmountFixed = Me.AmountFixed
          End If
        End If
      End If
    End Sub

#Region " Declarations "

#Region " Fields "
    ''' <summary>
    ''' The backing fields are written directly by the reader, dictionary and positional
    ''' constructors, bypassing the setters. The attribute hides each field from the debugger's
    ''' variable windows so only the properties appear.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastingAdjustmentID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastingAdjustmentSalesItemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastingAdjustmentItemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _name As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _date As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Int64
    ''' <summary>
    ''' Amounts are Decimal and counts (the count fields below) are Double. Each pair has its own
    ''' MinValue marker that HasFixed and HasOverride test.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountFixed As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountOverride As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountFixedReason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _amountOverrideReason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countFixed As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countOverride As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countFixedReason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countOverrideReason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _periodScaleFixed As Double
    ''' <summary>
    ''' FixedStartTime and FixedEndTime feed GetNumberOfAffectedPeriodsForFixed, which rounds their
    ''' time of day but keeps their dates.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fixedStartTime As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fixedEndTime As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overrideActionItemID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _originalForecastAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _aboveStoreFixed As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _aboveStoreOverride As Boolean
    ''' <summary>
    ''' Shared cache behind Empty: one instance per application domain, created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ForecastingAdjustmentFixedOverride

#End Region

#Region " Contructors "

    ''' <summary>
    ''' Leaves every field at its .NET default: 0, Nothing, False and DateTime.MinValue for dates.
    ''' These are not the MinValue markers the other constructors use, so HasFixed and HasOverride
    ''' read such an instance differently from Empty.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Positional constructor that writes fields directly in parameter order. It raises no change
    ''' notification and applies no defaults, so callers must pass the MinValue markers themselves
    ''' for values meant to be not set.
    ''' </summary>
    Public Sub New(forecastingAdjustmentID As Int64, forecastingAdjustmentSalesItemID As Int64, forecastingAdjustmentItemID As Int64, entityID As Int64, name As String, [date] As Date, salesItemID As Int64, itemID As Int64, amountFixed As Decimal, amountOverride As Decimal, amountFixedReason As String, amountOverrideReason As String, countFixed As Double, countOverride As Double, countFixedReason As String, countOverrideReason As String, periodScaleFixed As Double, fixedStartTime As Date, fixedEndTime As Date, overrideActionItemID As Int32, originalForecastAmount As Decimal, aboveStoreFixed As Boolean, aboveStoreOverride As Boolean)
      _forecastingAdjustmentID = forecastingAdjustmentID
      _forecastingAdjustmentSalesItemID = forecastingAdjustmentSalesItemID
      _forecastingAdjustmentItemID = forecastingAdjustmentItemID
      _entityID = entityID
      _name = name
      _date = [date]
      _salesItemID = salesItemID
      _itemID = itemID
      _amountFixed = amountFixed
      _amountOverride = amountOverride
      _amountFixedReason = amountFixedReason
      _amountOverrideReason = amountOverrideReason
      _countFixed = countFixed
      _countOverride = countOverride
      _countFixedReason = countFixedReason
      _countOverrideReason = countOverrideReason
      _periodScaleFixed = periodScaleFixed
      _fixedStartTime = fixedStartTime
      _fixedEndTime = fixedEndTime
      _overrideActionItemID = overrideActionItemID
      _originalForecastAmount = originalForecastAmount
      _aboveStoreFixed = aboveStoreFixed
      _aboveStoreOverride = aboveStoreOverride
    End Sub

    ''' <summary>
    ''' Reads the reader's current row and then closes the reader, which suits a single-row result;
    ''' use the two-argument form to read several rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Pass False for closeAfterRead to keep the reader open for more rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      ' Each fallback matches the marker the rest of the class treats as not set: MinValue for
      ' numbers, MxConstants.DATETIME_NULL for dates, Nothing for strings and False for flags. The
      ' quoted names must match the result's column names.
      Me._forecastingAdjustmentID = DataHelper.TryGetValueFromReader(reader, "ForecastingAdjustmentID", Int64.MinValue)
      Me._forecastingAdjustmentSalesItemID = DataHelper.TryGetValueFromReader(reader, "ForecastingAdjustmentSalesItemID", Int64.MinValue)
      Me._forecastingAdjustmentItemID = DataHelper.TryGetValueFromReader(reader, "ForecastingAdjustmentItemID", Int64.MinValue)
      Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
      Me._name = DataHelper.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
      Me._date = DataHelper.TryGetValueFromReader(reader, "Date", MxConstants.DATETIME_NULL)
      Me._salesItemID = DataHelper.TryGetValueFromReader(reader, "SalesItemID", Int64.MinValue)
      Me._itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Int64.MinValue)
      Me._amountFixed = DataHelper.TryGetValueFromReader(reader, "AmountFixed", Decimal.MinValue)
      Me._amountOverride = DataHelper.TryGetValueFromReader(reader, "AmountOverride", Decimal.MinValue)
      Me._amountFixedReason = DataHelper.TryGetValueFromReader(Of String)(reader, "AmountFixedReason", Nothing)
      Me._amountOverrideReason = DataHelper.TryGetValueFromReader(Of String)(reader, "AmountOverrideReason", Nothing)
      Me._countFixed = DataHelper.TryGetValueFromReader(reader, "CountFixed", Double.MinValue)
      Me._countOverride = DataHelper.TryGetValueFromReader(reader, "CountOverride", Double.MinValue)
      Me._countFixedReason = DataHelper.TryGetValueFromReader(Of String)(reader, "CountFixedReason", Nothing)
      Me._countOverrideReason = DataHelper.TryGetValueFromReader(Of String)(reader, "CountOverrideReason", Nothing)
      Me._periodScaleFixed = DataHelper.TryGetValueFromReader(reader, "PeriodScaleFixed", Double.MinValue)
      Me._fixedStartTime = DataHelper.TryGetValueFromReader(reader, "FixedStartTime", MxConstants.DATETIME_NULL)
      Me._fixedEndTime = DataHelper.TryGetValueFromReader(reader, "FixedEndTime", MxConstants.DATETIME_NULL)
      Me._overrideActionItemID = DataHelper.TryGetValueFromReader(reader, "OverrideActionItemID", Int32.MinValue)
      Me._originalForecastAmount = DataHelper.TryGetValueFromReader(reader, "OriginalForecastAmount", Decimal.MinValue)
      Me._aboveStoreFixed = DataHelper.TryGetValueFromReader(reader, "AboveStoreFixed", False)
      Me._aboveStoreOverride = DataHelper.TryGetValueFromReader(reader, "AboveStoreOverride", False)

      ' Closing comes after every field is read. When closeAfterRead is False, the caller keeps
      ' ownership of the reader and must close it.
      If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the reader path, this defaults missing strings to String.Empty.
    ''' </summary>
    Public Sub New(dictionary As System.Collections.IDictionary)
      ' Uses the same keys and numeric and date markers as the reader constructor. Fields are
      ' assigned directly, so no OnPropertyChanged is raised during construction.
      Me._forecastingAdjustmentID = DataHelper.TryGetValueFromDictionary(dictionary, "ForecastingAdjustmentID", Int64.MinValue)
      Me._forecastingAdjustmentSalesItemID = DataHelper.TryGetValueFromDictionary(dictionary, "ForecastingAdjustmentSalesItemID", Int64.MinValue)
      Me._forecastingAdjustmentItemID = DataHelper.TryGetValueFromDictionary(dictionary, "ForecastingAdjustmentItemID", Int64.MinValue)
      Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
      Me._name = DataHelper.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
      Me._date = DataHelper.TryGetValueFromDictionary(dictionary, "Date", MxConstants.DATETIME_NULL)
      Me._salesItemID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemID", Int64.MinValue)
      Me._itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Int64.MinValue)
      Me._amountFixed = DataHelper.TryGetValueFromDictionary(dictionary, "AmountFixed", Decimal.MinValue)
      Me._amountOverride = DataHelper.TryGetValueFromDictionary(dictionary, "AmountOverride", Decimal.MinValue)
      Me._amountFixedReason = DataHelper.TryGetValueFromDictionary(dictionary, "AmountFixedReason", String.Empty)
      Me._amountOverrideReason = DataHelper.TryGetValueFromDictionary(dictionary, "AmountOverrideReason", String.Empty)
      Me._countFixed = DataHelper.TryGetValueFromDictionary(dictionary, "CountFixed", Double.MinValue)
      Me._countOverride = DataHelper.TryGetValueFromDictionary(dictionary, "CountOverride", Double.MinValue)
      Me._countFixedReason = DataHelper.TryGetValueFromDictionary(dictionary, "CountFixedReason", String.Empty)
      Me._countOverrideReason = DataHelper.TryGetValueFromDictionary(dictionary, "CountOverrideReason", String.Empty)
      Me._periodScaleFixed = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodScaleFixed", Double.MinValue)
      Me._fixedStartTime = DataHelper.TryGetValueFromDictionary(dictionary, "FixedStartTime", MxConstants.DATETIME_NULL)
      Me._fixedEndTime = DataHelper.TryGetValueFromDictionary(dictionary, "FixedEndTime", MxConstants.DATETIME_NULL)
      Me._overrideActionItemID = DataHelper.TryGetValueFromDictionary(dictionary, "OverrideActionItemID", Int32.MinValue)
      Me._originalForecastAmount = DataHelper.TryGetValueFromDictionary(dictionary, "OriginalForecastAmount", Decimal.MinValue)
      Me._aboveStoreFixed = DataHelper.TryGetValueFromDictionary(dictionary, "AboveStoreFixed", False)
      Me._aboveStoreOverride = DataHelper.TryGetValueFromDictionary(dictionary, "AboveStoreOverride", False)
    End Sub

    ''' <summary>
    ''' Copies through the property setters rather than the fields. Each value that differs from the
    ''' new instance's defaults (0, Nothing, False) therefore raises OnPropertyChanged and clears
    ''' _items, while values equal to those defaults raise nothing. Every member is a value type or
    ''' a string, so the copy shares no changeable state with source. A source of Nothing throws
    ''' NullReferenceException on the first read.
    ''' </summary>
    Public Sub New(ByVal source As ForecastingAdjustmentFixedOverride)
      ForecastingAdjustmentID = source.ForecastingAdjustmentID
      ForecastingAdjustmentSalesItemID = source.ForecastingAdjustmentSalesItemID
      ForecastingAdjustmentItemID = source.ForecastingAdjustmentItemID
      EntityID = source.EntityID
      Name = source.Name
      [Date] = source.Date
      SalesItemID = source.SalesItemID
      ItemID = source.ItemID
      AmountFixed = source.AmountFixed
      AmountOverride = source.AmountOverride
      AmountFixedReason = source.AmountFixedReason
      AmountOverrideReason = source.AmountOverrideReason
      CountFixed = source.CountFixed
      CountOverride = source.CountOverride
      CountFixedReason = source.CountFixedReason
      CountOverrideReason = source.CountOverrideReason
      PeriodScaleFixed = source.PeriodScaleFixed
      FixedStartTime = source.FixedStartTime
      FixedEndTime = source.FixedEndTime
      OverrideActionItemID = source.OverrideActionItemID
      OriginalForecastAmount = source.OriginalForecastAmount
      AboveStoreFixed = source.AboveStoreFixed
      AboveStoreOverride = source.AboveStoreOverride
    End Sub

#End Region

#Region " Properties "

#Region " Instance "
    ''' <summary>
    ''' Every setter follows one pattern. It stores the value only when it differs from the current
    ''' one, drops the cached Items dictionary so the next read rebuilds it, and raises
    ''' OnPropertyChanged with the property's name. For value-type properties the boxed CObj
    ''' operands are never Nothing, so the Equals comparison alone decides; assigning the same value
    ''' again does nothing.
    ''' </summary>
    Public Overridable Property ForecastingAdjustmentID() As Int64
      Get
        Return _forecastingAdjustmentID
      End Get
      Set(ByVal value As Int64)
        If (CObj(_forecastingAdjustmentID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _forecastingAdjustmentID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_forecastingAdjustmentID) IsNot Nothing) Then
          _forecastingAdjustmentID = value
          ' Clearing the cache before OnPropertyChanged means a handler that reads Items sees the
          ' new value.
          _items = Nothing
          OnPropertyChanged("ForecastingAdjustmentID")
        End If
      End Set
    End Property

    Public Overridable Property ForecastingAdjustmentSalesItemID() As Int64
      Get
        Return _forecastingAdjustmentSalesItemID
      End Get
      Set(ByVal value As Int64)
        If (CObj(_forecastingAdjustmentSalesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _forecastingAdjustmentSalesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_forecastingAdjustmentSalesItemID) IsNot Nothing) Then
          _forecastingAdjustmentSalesItemID = value
          _items = Nothing
          OnPropertyChanged("ForecastingAdjustmentSalesItemID")
        End If
      End Set
    End Property

    Public Overridable Property ForecastingAdjustmentItemID() As Int64
      Get
        Return _forecastingAdjustmentItemID
      End Get
      Set(ByVal value As Int64)
        If (CObj(_forecastingAdjustmentItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _forecastingAdjustmentItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_forecastingAdjustmentItemID) IsNot Nothing) Then
          _forecastingAdjustmentItemID = value
          _items = Nothing
          OnPropertyChanged("ForecastingAdjustmentItemID")
        End If
      End Set
    End Property

    Public Overridable Property EntityID() As Int64
      Get
        Return _entityID
      End Get
      Set(ByVal value As Int64)
        If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
          _entityID = value
          _items = Nothing
          OnPropertyChanged("EntityID")
        End If
      End Set
    End Property

    ''' <summary>
    ''' For strings the Nothing checks take part: Nothing to "x", "x" to Nothing and "x" to "y" all
    ''' count as changes. The order of the tests keeps _name.Equals from being called on Nothing.
    ''' String.Equals is ordinal, so a change of case alone counts as a change.
    ''' </summary>
    Public Overridable Property Name() As String
      Get
        Return _name
      End Get
      Set(ByVal value As String)
        If (_name Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _name.Equals(value)) OrElse (value Is Nothing AndAlso _name IsNot Nothing) Then
          _name = value
          _items = Nothing
          OnPropertyChanged("Name")
        End If
      End Set
    End Property

    ''' <summary>
    ''' DateTime.Equals compares ticks only, so two values that differ only in Kind count as equal
    ''' and raise no change.
    ''' </summary>
    Public Overridable Property [Date]() As System.DateTime
      Get
        Return _date
      End Get
      Set(ByVal value As System.DateTime)
        If (CObj(_date) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _date.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_date) IsNot Nothing) Then
          _date = value
          _items = Nothing
          OnPropertyChanged("Date")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Together with ItemID, a positive value here switches HasFixed, HasOverride and
    ''' AddToAdjustmentInfo to the count fields.
    ''' </summary>
    Public Overridable Property SalesItemID() As Int64
      Get
        Return _salesItemID
      End Get
      Set(ByVal value As Int64)
        If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
          _salesItemID = value
          _items = Nothing
          OnPropertyChanged("SalesItemID")
        End If
      End Set
    End Property

    Public Overridable Property ItemID() As Int64
      Get
        Return _itemID
      End Get
      Set(ByVal value As Int64)
        If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
          _itemID = value
          _items = Nothing
          OnPropertyChanged("ItemID")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Decimal.Equals compares numeric value, so assigning 1.00 over 1.0 raises no change even
    ''' though the scale differs.
    ''' </summary>
    Public Overridable Property AmountFixed() As Decimal
      Get
        Return _amountFixed
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_amountFixed) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _amountFixed.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_amountFixed) IsNot Nothing) Then
          _amountFixed = value
          _items = Nothing
          OnPropertyChanged("AmountFixed")
        End If
      End Set
    End Property

    Public Overridable Property AmountOverride() As Decimal
      Get
        Return _amountOverride
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_amountOverride) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _amountOverride.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_amountOverride) IsNot Nothing) Then
          _amountOverride = value
          _items = Nothing
          OnPropertyChanged("AmountOverride")
        End If
      End Set
    End Property

    Public Overridable Property AmountFixedReason() As String
      Get
        Return _amountFixedReason
      End Get
      Set(ByVal value As String)
        If (_amountFixedReason Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _amountFixedReason.Equals(value)) OrElse (value Is Nothing AndAlso _amountFixedReason IsNot Nothing) Then
          _amountFixedReason = value
          _items = Nothing
          OnPropertyChanged("AmountFixedReason")
        End If
      End Set
    End Property

    Public Overridable Property AmountOverrideReason() As String
      Get
        Return _amountOverrideReason
      End Get
      Set(ByVal value As String)
        If (_amountOverrideReason Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _amountOverrideReason.Equals(value)) OrElse (value Is Nothing AndAlso _amountOverrideReason IsNot Nothing) Then
          _amountOverrideReason = value
          _items = Nothing
          OnPropertyChanged("AmountOverrideReason")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Double.Equals treats NaN as equal to NaN, so assigning NaN over NaN raises no change.
    ''' </summary>
    Public Overridable Property CountFixed() As Double
      Get
        Return _countFixed
      End Get
      Set(ByVal value As Double)
        If (CObj(_countFixed) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _countFixed.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_countFixed) IsNot Nothing) Then
          _countFixed = value
          _items = Nothing
          OnPropertyChanged("CountFixed")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Only Double.MinValue reads as not set in HasOverride, so 0 here is a real override. For
    ''' HasFixed, a CountFixed of 0 reads as not set.
    ''' </summary>
    Public Overridable Property CountOverride() As Double
      Get
        Return _countOverride
      End Get
      Set(ByVal value As Double)
        If (CObj(_countOverride) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _countOverride.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_countOverride) IsNot Nothing) Then
          _countOverride = value
          _items = Nothing
          OnPropertyChanged("CountOverride")
        End If
      End Set
    End Property

    Public Overridable Property CountFixedReason() As String
      Get
        Return _countFixedReason
      End Get
      Set(ByVal value As String)
        If (_countFixedReason Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _countFixedReason.Equals(value)) OrElse (value Is Nothing AndAlso _countFixedReason IsNot Nothing) Then
          _countFixedReason = value
          _items = Nothing
          OnPropertyChanged("CountFixedReason")
        End If
      End Set
    End Property

    Public Overridable Property CountOverrideReason() As String
      Get
        Return _countOverrideReason
      End Get
      Set(ByVal value As String)
        If (_countOverrideReason Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _countOverrideReason.Equals(value)) OrElse (value Is Nothing AndAlso _countOverrideReason IsNot Nothing) Then
          _countOverrideReason = value
          _items = Nothing
          OnPropertyChanged("CountOverrideReason")
        End If
      End Set
    End Property

    Public Overridable Property PeriodScaleFixed() As Double
      Get
        Return _periodScaleFixed
      End Get
      Set(ByVal value As Double)
        If (CObj(_periodScaleFixed) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _periodScaleFixed.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_periodScaleFixed) IsNot Nothing) Then
          _periodScaleFixed = value
          _items = Nothing
          OnPropertyChanged("PeriodScaleFixed")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Stored with its full date; GetNumberOfAffectedPeriodsForFixed rounds only the minutes down
    ''' to the quarter hour.
    ''' </summary>
    Public Overridable Property FixedStartTime() As System.DateTime
      Get
        Return _fixedStartTime
      End Get
      Set(ByVal value As System.DateTime)
        If (CObj(_fixedStartTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _fixedStartTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fixedStartTime) IsNot Nothing) Then
          _fixedStartTime = value
          _items = Nothing
          OnPropertyChanged("FixedStartTime")
        End If
      End Set
    End Property

    Public Overridable Property FixedEndTime() As System.DateTime
      Get
        Return _fixedEndTime
      End Get
      Set(ByVal value As System.DateTime)
        If (CObj(_fixedEndTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _fixedEndTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fixedEndTime) IsNot Nothing) Then
          _fixedEndTime = value
          _items = Nothing
          OnPropertyChanged("FixedEndTime")
        End If
      End Set
    End Property

    Public Overridable Property OverrideActionItemID() As Int32
      Get
        Return _overrideActionItemID
      End Get
      Set(ByVal value As Int32)
        If (CObj(_overrideActionItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _overrideActionItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_overrideActionItemID) IsNot Nothing) Then
          _overrideActionItemID = value
          _items = Nothing
          OnPropertyChanged("OverrideActionItemID")
        End If
      End Set
    End Property

    Public Overridable Property OriginalForecastAmount() As Decimal
      Get
        Return _originalForecastAmount
      End Get
      Set(ByVal value As Decimal)
        If (CObj(_originalForecastAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _originalForecastAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_originalForecastAmount) IsNot Nothing) Then
          _originalForecastAmount = value
          _items = Nothing
          OnPropertyChanged("OriginalForecastAmount")
        End If
      End Set
    End Property

    Public Overridable Property AboveStoreFixed() As Boolean
      Get
        Return _aboveStoreFixed
      End Get
      Set(ByVal value As Boolean)
        If (CObj(_aboveStoreFixed) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _aboveStoreFixed.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_aboveStoreFixed) IsNot Nothing) Then
          _aboveStoreFixed = value
          _items = Nothing
          OnPropertyChanged("AboveStoreFixed")
        End If
      End Set
    End Property

    Public Overridable Property AboveStoreOverride() As Boolean
      Get
        Return _aboveStoreOverride
      End Get
      Set(ByVal value As Boolean)
        If (CObj(_aboveStoreOverride) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _aboveStoreOverride.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_aboveStoreOverride) IsNot Nothing) Then
          _aboveStoreOverride = value
          _items = Nothing
          OnPropertyChanged("AboveStoreOverride")
        End If
      End Set
    End Property

#End Region

#Region " Shared "

    ''' <summary>
    ''' Lazily builds one shared instance with every field set to its not-set marker. Because it is
    ''' filled through the setters, the instance is built field by field on first access. It is
    ''' shared and writable, so a change made through it is seen by every later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ForecastingAdjustmentFixedOverride
      Get
        If _empty Is Nothing Then
          _empty = New ForecastingAdjustmentFixedOverride
          With _empty
            .ForecastingAdjustmentID = Int64.MinValue
            .ForecastingAdjustmentSalesItemID = Int64.MinValue
            .ForecastingAdjustmentItemID = Int64.MinValue
            .EntityID = Int64.MinValue
            ' Empty uses String.Empty for Name and the reasons, while the reader constructor
            ' leaves missing strings as Nothing. Code comparing against Empty's strings must allow
            ' for both.
            .Name = String.Empty
            .Date = MxConstants.DATETIME_NULL
            .SalesItemID = Int64.MinValue
            .ItemID = Int64.MinValue
            .AmountFixed = Decimal.MinValue
            .AmountOverride = Decimal.MinValue
            .AmountFixedReason = String.Empty
            .AmountOverrideReason = String.Empty
            .CountFixed = Double.MinValue
            .CountOverride = Double.MinValue
            .CountFixedReason = String.Empty
            .CountOverrideReason = String.Empty
            .PeriodScaleFixed = Double.MinValue
            .FixedStartTime = MxConstants.DATETIME_NULL
            .FixedEndTime = MxConstants.DATETIME_NULL
            .OverrideActionItemID = Int32.MinValue
            .OriginalForecastAmount = Decimal.MinValue
            ' Nothing assigned to a Boolean is False in Visual Basic, so both flags stay at their
            ' default and these setters raise no notification.
            .AboveStoreFixed = Nothing
            .AboveStoreOverride = Nothing
          End With
        End If
        Return _empty
      End Get
    End Property

#End Region

#End Region

#End Region

#Region " Entity Property Information "

    ''' <summary>
    ''' Builds a new collection on each call, holding the PropertyInfo for all 23 properties in
    ''' declaration order. The names are plain strings, so renaming a property needs the matching
    ''' string updated here, because Type.GetProperty returns Nothing for a name it cannot find.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

      Dim retVal As New PropertyInfoCollection
      Dim t As Type = GetType(ForecastingAdjustmentFixedOverride)
      retVal.Add(t.GetProperty("ForecastingAdjustmentID"))
      retVal.Add(t.GetProperty("ForecastingAdjustmentSalesItemID"))
      retVal.Add(t.GetProperty("ForecastingAdjustmentItemID"))
      retVal.Add(t.GetProperty("EntityID"))
      retVal.Add(t.GetProperty("Name"))
      retVal.Add(t.GetProperty("Date"))
      retVal.Add(t.GetProperty("SalesItemID"))
      retVal.Add(t.GetProperty("ItemID"))
      retVal.Add(t.GetProperty("AmountFixed"))
      retVal.Add(t.GetProperty("AmountOverride"))
      retVal.Add(t.GetProperty("AmountFixedReason"))
      retVal.Add(t.GetProperty("AmountOverrideReason"))
      retVal.Add(t.GetProperty("CountFixed"))
      retVal.Add(t.GetProperty("CountOverride"))
      retVal.Add(t.GetProperty("CountFixedReason"))
      retVal.Add(t.GetProperty("CountOverrideReason"))
      retVal.Add(t.GetProperty("PeriodScaleFixed"))
      retVal.Add(t.GetProperty("FixedStartTime"))
      retVal.Add(t.GetProperty("FixedEndTime"))
      retVal.Add(t.GetProperty("OverrideActionItemID"))
      retVal.Add(t.GetProperty("OriginalForecastAmount"))
      retVal.Add(t.GetProperty("AboveStoreFixed"))
      retVal.Add(t.GetProperty("AboveStoreOverride"))

      Return retVal
    End Function

    ''' <summary>
    ''' Same as PropertyInformation but without OriginalForecastAmount.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

      ' The remaining entries keep the same order as PropertyInformation. A property added to the
      ' class must be added to both lists to stay in step.
      Dim retVal As New PropertyInfoCollection
      Dim t As Type = GetType(ForecastingAdjustmentFixedOverride)
      retVal.Add(t.GetProperty("ForecastingAdjustmentID"))
      retVal.Add(t.GetProperty("ForecastingAdjustmentSalesItemID"))
      retVal.Add(t.GetProperty("ForecastingAdjustmentItemID"))
      retVal.Add(t.GetProperty("EntityID"))
      retVal.Add(t.GetProperty("Name"))
      retVal.Add(t.GetProperty("Date"))
      retVal.Add(t.GetProperty("SalesItemID"))
      retVal.Add(t.GetProperty("ItemID"))
      retVal.Add(t.GetProperty("AmountFixed"))
      retVal.Add(t.GetProperty("AmountOverride"))
      retVal.Add(t.GetProperty("AmountFixedReason"))
      retVal.Add(t.GetProperty("AmountOverrideReason"))
      retVal.Add(t.GetProperty("CountFixed"))
      retVal.Add(t.GetProperty("CountOverride"))
      retVal.Add(t.GetProperty("CountFixedReason"))
      retVal.Add(t.GetProperty("CountOverrideReason"))
      retVal.Add(t.GetProperty("PeriodScaleFixed"))
      retVal.Add(t.GetProperty("FixedStartTime"))
      retVal.Add(t.GetProperty("FixedEndTime"))
      retVal.Add(t.GetProperty("OverrideActionItemID"))
      retVal.Add(t.GetProperty("AboveStoreFixed"))
      retVal.Add(t.GetProperty("AboveStoreOverride"))

      Return retVal
    End Function

#End Region

#Region " Custom Properties "

    ''' <summary>
    ''' Lazily built snapshot of the field values keyed by property name. Every setter sets it to
    ''' Nothing, so the next read of Items rebuilds it from the current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps the dictionary out of XML serialization; XmlSerializer cannot serialize a
    ''' Dictionary.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
      Get
        If _items Is Nothing Then
          _items = New Dictionary(Of String, Object)
          ' Keys match the PropertyInformation names, OriginalForecastAmount included. The values
          ' are boxed copies taken when the dictionary is built, so editing the dictionary does
          ' not change the fields.
          _items.Add("ForecastingAdjustmentID", _forecastingAdjustmentID)
          _items.Add("ForecastingAdjustmentSalesItemID", _forecastingAdjustmentSalesItemID)
          _items.Add("ForecastingAdjustmentItemID", _forecastingAdjustmentItemID)
          _items.Add("EntityID", _entityID)
          _items.Add("Name", _name)
          _items.Add("Date", _date)
          _items.Add("SalesItemID", _salesItemID)
          _items.Add("ItemID", _itemID)
          _items.Add("AmountFixed", _amountFixed)
          _items.Add("AmountOverride", _amountOverride)
          _items.Add("AmountFixedReason", _amountFixedReason)
          _items.Add("AmountOverrideReason", _amountOverrideReason)
          _items.Add("CountFixed", _countFixed)
          _items.Add("CountOverride", _countOverride)
          _items.Add("CountFixedReason", _countFixedReason)
          _items.Add("CountOverrideReason", _countOverrideReason)
          _items.Add("PeriodScaleFixed", _periodScaleFixed)
          _items.Add("FixedStartTime", _fixedStartTime)
          _items.Add("FixedEndTime", _fixedEndTime)
          _items.Add("OverrideActionItemID", _overrideActionItemID)
          _items.Add("OriginalForecastAmount", _originalForecastAmount)
          _items.Add("AboveStoreFixed", _aboveStoreFixed)
          _items.Add("AboveStoreOverride", _aboveStoreOverride)
        End If
        ' The same dictionary instance is returned on each read until a setter clears it.
        Return _items
      End Get
    End Property

#End Region

  End Class

End Namespace
