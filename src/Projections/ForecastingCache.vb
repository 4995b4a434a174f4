' Holds one cached forecasting row as an EntityBase with sixteen value-typed fields: identity,
' date and period start, original forecast and actual figures, a date range with an interval, and
' a mirror sales item and date. An instance can be filled from the current row of an IDataReader,
' from an IDictionary, from another instance, or from the field-by-field constructor. When a
' setter sees a different value, it stores it, clears the lazily built Items dictionary and calls
' OnPropertyChanged. PropertyInformation lists the same sixteen properties by reflection for the
' list's data reader.
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System
Imports System.Xml.Serialization

Namespace Projections
''' <summary>
''' A parameterless instance starts its IDs at 0, while the reader, dictionary and Empty paths use
''' Int64.MinValue for them, so such an instance and Empty differ field for field.
''' </summary>
<Global.System.Serializable()> Public Class ForecastingCache
    Inherits EntityBase

#Region " Declarations "
	''' <summary>
	''' Hiding each backing field from the debugger leaves only the matching property visible while
	''' debugging.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As Int64
	Public Overridable Property EntityID() As Int64
	  Get
		Return _entityID
	  End Get
          Set(ByVal value As Int64)
        ' Boxing a value type with CObj never gives Nothing, so the first and third tests are
        ' always False and only Not _entityID.Equals(value) decides. For example, with _entityID =
        ' 7, assigning 7 does nothing; assigning 8 stores it, drops _items and raises one EntityID
        ' change.
        If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
          '--set our value
          _entityID = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("EntityID")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _salesItemID As Int64
	Public Overridable Property SalesItemID() As Int64
	  Get
		Return _salesItemID
	  End Get
          Set(ByVal value As Int64)
        ' The change test works as for EntityID. A new instance holds 0 here, so assigning 0
        ' raises nothing and leaves _items as it was.
        If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
          '--set our value
          _salesItemID = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("SalesItemID")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _itemID As Int64
	Public Overridable Property ItemID() As Int64
	  Get
		Return _itemID
	  End Get
          Set(ByVal value As Int64)
        ' Clearing _items keeps Items in step with the fields; without it, Items would go on
        ' returning the ItemID captured when the dictionary was first built.
        If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
          '--set our value
          _itemID = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("ItemID")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _date As DateTime
	Public Overridable Property [Date]() As DateTime
	  Get
		Return _date
	  End Get
          Set(ByVal value As DateTime)
        ' DateTime.Equals compares ticks only, so assigning the same instant with a different Kind
        ' counts as no change and the stored Kind stays.
        If (CObj(_date) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _date.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_date) IsNot Nothing) Then
          '--set our value
          _date = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("Date")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _periodMinuteStart As Int32 = -1
	Public Overridable Property PeriodMinuteStart() As Int32
	  Get
		Return _periodMinuteStart
	  End Get
          Set(ByVal value As Int32)
        ' On a fresh instance, assigning -1 is no change and raises nothing; assigning 480 stores
        ' it and raises PeriodMinuteStart.
        If (CObj(_periodMinuteStart) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _periodMinuteStart.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_periodMinuteStart) IsNot Nothing) Then
          '--set our value
          _periodMinuteStart = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("PeriodMinuteStart")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _originalForecastAmount As Decimal = 0
	Public Overridable Property OriginalForecastAmount() As Decimal
	  Get
		Return _originalForecastAmount
	  End Get
          Set(ByVal value As Decimal)
        ' Decimal.Equals compares numeric value, so assigning 1.00 over 1.0 raises no event and
        ' keeps the scale already stored.
        If (CObj(_originalForecastAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _originalForecastAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_originalForecastAmount) IsNot Nothing) Then
          '--set our value
          _originalForecastAmount = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("OriginalForecastAmount")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _originalForecastTransaction As Double = 0
	Public Overridable Property OriginalForecastTransaction() As Double
	  Get
		Return _originalForecastTransaction
	  End Get
          Set(ByVal value As Double)
        ' Double.Equals treats NaN as equal to NaN, and 0.0 as equal to -0.0, so assigning either
        ' one over its twin raises no change.
        If (CObj(_originalForecastTransaction) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _originalForecastTransaction.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_originalForecastTransaction) IsNot Nothing) Then
          '--set our value
          _originalForecastTransaction = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("OriginalForecastTransaction")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _originalForecastQuantity As Double = 0
	Public Overridable Property OriginalForecastQuantity() As Double
	  Get
		Return _originalForecastQuantity
	  End Get
          Set(ByVal value As Double)
        ' The Double comparison works as for OriginalForecastTransaction; only an actual numeric
        ' change clears _items.
        If (CObj(_originalForecastQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _originalForecastQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_originalForecastQuantity) IsNot Nothing) Then
          '--set our value
          _originalForecastQuantity = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("OriginalForecastQuantity")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _actualAmount As Decimal = 0
	Public Overridable Property ActualAmount() As Decimal
	  Get
		Return _actualAmount
	  End Get
          Set(ByVal value As Decimal)
        ' This setter changes only the actual figure; OriginalForecastAmount is not touched, so
        ' the two can differ freely.
        If (CObj(_actualAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _actualAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_actualAmount) IsNot Nothing) Then
          '--set our value
          _actualAmount = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("ActualAmount")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _actualTransaction As Double = 0
	Public Overridable Property ActualTransaction() As Double
	  Get
		Return _actualTransaction
	  End Get
          Set(ByVal value As Double)
        ' A change clears _items, so the next Items read holds the new ActualTransaction.
        If (CObj(_actualTransaction) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _actualTransaction.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_actualTransaction) IsNot Nothing) Then
          '--set our value
          _actualTransaction = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("ActualTransaction")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _actualQuantity As Double = 0
	Public Overridable Property ActualQuantity() As Double
	  Get
		Return _actualQuantity
	  End Get
          Set(ByVal value As Double)
        ' The change check is plain Double equality; no tolerance is applied.
        If (CObj(_actualQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _actualQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_actualQuantity) IsNot Nothing) Then
          '--set our value
          _actualQuantity = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("ActualQuantity")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _startDate As DateTime
	Public Overridable Property StartDate() As DateTime
	  Get
		Return _startDate
	  End Get
          Set(ByVal value As DateTime)
        ' Each date is set on its own; nothing here relates StartDate to EndDate.
        If (CObj(_startDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _startDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing) Then
          '--set our value
          _startDate = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("StartDate")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _endDate As DateTime
	Public Overridable Property EndDate() As DateTime
	  Get
		Return _endDate
	  End Get
          Set(ByVal value As DateTime)
        ' The DateTime tick comparison works as for StartDate.
        If (CObj(_endDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _endDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing) Then
          '--set our value
          _endDate = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("EndDate")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _interval As Int32 = -1
	Public Overridable Property Interval() As Int32
	  Get
		Return _interval
	  End Get
          Set(ByVal value As Int32)
        If (CObj(_interval) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _interval.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_interval) IsNot Nothing) Then
          '--set our value
          _interval = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("Interval")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _mirrorSalesItemID As Int64 = -1
	Public Overridable Property MirrorSalesItemID() As Int64
	  Get
		Return _mirrorSalesItemID
	  End Get
          Set(ByVal value As Int64)
        If (CObj(_mirrorSalesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _mirrorSalesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mirrorSalesItemID) IsNot Nothing) Then
          '--set our value
          _mirrorSalesItemID = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("MirrorSalesItemID")
        End If
	  End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  	Private _mirrorDate As DateTime
	Public Overridable Property MirrorDate() As DateTime
	  Get
		Return _mirrorDate
	  End Get
          Set(ByVal value As DateTime)
        ' Changing MirrorDate alone does not touch MirrorSalesItemID.
        If (CObj(_mirrorDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _mirrorDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mirrorDate) IsNot Nothing) Then
          '--set our value
          _mirrorDate = value
          '--force the Items property to be recalculated
          _items=nothing
          '--tell all the watching people, our value just changed..
          Me.OnPropertyChanged("MirrorDate")
        End If
	  End Set
	End Property

	''' <summary>
	''' Stays Nothing until Items is first read, and again after any setter records a change.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

#End Region

#Region "ForecastingCache"

	''' <summary>
	''' The fields keep their initializers, so PeriodMinuteStart, Interval and MirrorSalesItemID
	''' start at -1, and the amounts start at 0.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' The fields are written directly, so no OnPropertyChanged is raised, and _items stays Nothing
	''' until Items is read.
	''' </summary>
	Public Sub New(ByVal entityID As Int64, ByVal salesItemID As Int64, ByVal itemID As Int64, ByVal [date] As DateTime, ByVal periodMinuteStart As Int32, ByVal originalForecastAmount As Decimal, ByVal originalForecastTransaction As Double, ByVal originalForecastQuantity As Double, ByVal actualAmount As Decimal, ByVal actualTransaction As Double, ByVal actualQuantity As Double, ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal interval As Int32, ByVal mirrorSalesItemID As Int64, ByVal mirrorDate As DateTime)
		_entityID = entityID
		_salesItemID = salesItemID
		_itemID = itemID
		_date = [date]
		_periodMinuteStart = periodMinuteStart
		_originalForecastAmount = originalForecastAmount
		_originalForecastTransaction = originalForecastTransaction
		_originalForecastQuantity = originalForecastQuantity
		_actualAmount = actualAmount
		_actualTransaction = actualTransaction
		_actualQuantity = actualQuantity
		_startDate = startDate
		_endDate = endDate
		_interval = interval
		_mirrorSalesItemID = mirrorSalesItemID
		_mirrorDate = mirrorDate
	End Sub

    ''' <summary>
    ''' The reader is closed after this one row is taken.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Only the row the reader is already on is read; the caller must have called Read first. Each
    ''' column is looked up by name with its own fallback, so a missing EntityID leaves
    ''' Int64.MinValue.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", CType(Int64.MinValue, Int64))
        Me._salesItemID = DataHelper.TryGetValueFromReader(reader, "SalesItemID", CType(Int64.MinValue, Int64))
        Me._itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", CType(Int64.MinValue, Int64))
        Me._date = DataHelper.TryGetValueFromReader(reader, "Date", CType(MxConstants.DATETIME_NULL, DateTime))
        Me._periodMinuteStart = DataHelper.TryGetValueFromReader(reader, "PeriodMinuteStart", CType(-1, Int32))
        Me._originalForecastAmount = DataHelper.TryGetValueFromReader(reader, "OriginalForecastAmount", CType(0, Decimal))
        Me._originalForecastTransaction = DataHelper.TryGetValueFromReader(reader, "OriginalForecastTransaction", CType(0, Double))
        Me._originalForecastQuantity = DataHelper.TryGetValueFromReader(reader, "OriginalForecastQuantity", CType(0, Double))
        Me._actualAmount = DataHelper.TryGetValueFromReader(reader, "ActualAmount", CType(0, Decimal))
        Me._actualTransaction = DataHelper.TryGetValueFromReader(reader, "ActualTransaction", CType(0, Double))
        Me._actualQuantity = DataHelper.TryGetValueFromReader(reader, "ActualQuantity", CType(0, Double))
        Me._startDate = DataHelper.TryGetValueFromReader(reader, "StartDate", CType(MxConstants.DATETIME_NULL, DateTime))
        Me._endDate = DataHelper.TryGetValueFromReader(reader, "EndDate", CType(MxConstants.DATETIME_NULL, DateTime))
        Me._interval = DataHelper.TryGetValueFromReader(reader, "Interval", CType(-1, Int32))
        Me._mirrorSalesItemID = DataHelper.TryGetValueFromReader(reader, "MirrorSalesItemID", CType(-1, Int64))
        Me._mirrorDate = DataHelper.TryGetValueFromReader(reader, "MirrorDate", CType(MxConstants.DATETIME_NULL, DateTime))
		' The list constructors pass False here so they can keep calling Read for further rows.
		If closeAfterRead Then
           reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' This uses the same keys and fallbacks as the reader constructor, so both paths give the same
    ''' defaults for absent entries.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", CType(Int64.MinValue, Int64))
        Me._salesItemID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemID", CType(Int64.MinValue, Int64))
        Me._itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", CType(Int64.MinValue, Int64))
        Me._date = DataHelper.TryGetValueFromDictionary(dictionary, "Date", CType(MxConstants.DATETIME_NULL,DateTime))
        Me._periodMinuteStart = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodMinuteStart", CType(-1, Int32))
        Me._originalForecastAmount = DataHelper.TryGetValueFromDictionary(dictionary, "OriginalForecastAmount", CType(0, Decimal))
        Me._originalForecastTransaction = DataHelper.TryGetValueFromDictionary(dictionary, "OriginalForecastTransaction", CType(0, Double))
        Me._originalForecastQuantity = DataHelper.TryGetValueFromDictionary(dictionary, "OriginalForecastQuantity", CType(0, Double))
        Me._actualAmount = DataHelper.TryGetValueFromDictionary(dictionary, "ActualAmount", CType(0, Decimal))
        Me._actualTransaction = DataHelper.TryGetValueFromDictionary(dictionary, "ActualTransaction", CType(0, Double))
        Me._actualQuantity = DataHelper.TryGetValueFromDictionary(dictionary, "ActualQuantity", CType(0, Double))
        Me._startDate = DataHelper.TryGetValueFromDictionary(dictionary, "StartDate", CType(MxConstants.DATETIME_NULL,DateTime))
        Me._endDate = DataHelper.TryGetValueFromDictionary(dictionary, "EndDate", CType(MxConstants.DATETIME_NULL,DateTime))
        Me._interval = DataHelper.TryGetValueFromDictionary(dictionary, "Interval", CType(-1, Int32))
        Me._mirrorSalesItemID = DataHelper.TryGetValueFromDictionary(dictionary, "MirrorSalesItemID", CType(-1, Int64))
        Me._mirrorDate = DataHelper.TryGetValueFromDictionary(dictionary, "MirrorDate", CType(MxConstants.DATETIME_NULL,DateTime))
    End Sub

    ''' <summary>
    ''' Copying through the setters means each value that differs from a new instance's starting
    ''' value raises OnPropertyChanged. Copying EntityID 42 raises EntityID; copying
    ''' PeriodMinuteStart -1 raises nothing. Every field is a value type, so the copy shares no
    ''' field state with the source.
    ''' </summary>
    Public Sub New(ByVal source As ForecastingCache)
        MyBase.New()
        ' Note:  This design does not create deep copies of child
        ' data linked by reference into this entity, instead shallow
        ' copies link to the original childs entities

        ' NOTE:  If you add Cloning support, you will want to update
        ' this method to perform a deep copy of any child entity/entities.

        EntityID = source.EntityID
        SalesItemID = source.SalesItemID
        ItemID = source.ItemID
        [Date] = source.Date
        PeriodMinuteStart = source.PeriodMinuteStart
        OriginalForecastAmount = source.OriginalForecastAmount
        OriginalForecastTransaction = source.OriginalForecastTransaction
        OriginalForecastQuantity = source.OriginalForecastQuantity
        ActualAmount = source.ActualAmount
        ActualTransaction = source.ActualTransaction
        ActualQuantity = source.ActualQuantity
        StartDate = source.StartDate
        EndDate = source.EndDate
        Interval = source.Interval
        MirrorSalesItemID = source.MirrorSalesItemID
        MirrorDate = source.MirrorDate
    End Sub

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built on demand from the current fields. Its keys match the
            ' property names and the order used by PropertyInformation.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Dictionary.Add throws on a duplicate key, so each of the sixteen keys must stay
                ' distinct.
                _items.Add("EntityID", _entityID)
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("ItemID", _itemID)
                _items.Add("Date", _date)
                _items.Add("PeriodMinuteStart", _periodMinuteStart)
                _items.Add("OriginalForecastAmount", _originalForecastAmount)
                _items.Add("OriginalForecastTransaction", _originalForecastTransaction)
                _items.Add("OriginalForecastQuantity", _originalForecastQuantity)
                _items.Add("ActualAmount", _actualAmount)
                _items.Add("ActualTransaction", _actualTransaction)
                _items.Add("ActualQuantity", _actualQuantity)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("Interval", _interval)
                _items.Add("MirrorSalesItemID", _mirrorSalesItemID)
                _items.Add("MirrorDate", _mirrorDate)
            End If
            ' The cached instance is returned as is. Editing it does not change the fields, and
            ' any such edit is lost when the next setter change clears the cache.
            Return _items
        End Get
    End Property

#Region " Empty Singleton Property "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ForecastingCache
    ''' <summary>
    ''' Every call after the first returns the same shared instance, so a change made through its
    ''' setters is seen by every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ForecastingCache
        Get
            If _empty Is Nothing Then
                ' The instance is filled through the setters, so only values that differ from its
                ' initializers raise change events.
                Dim emptyInstance As New ForecastingCache()
                With emptyInstance
                    ' The field starts at 0, so assigning Int64.MinValue counts as a change and
                    ' raises EntityID.
                    .EntityID = Int64.MinValue
                    .SalesItemID = Int64.MinValue
                    .ItemID = Int64.MinValue
                    .Date = MxConstants.DATETIME_NULL
                    ' This already equals the initializer, so it raises no event; the zero amounts
                    ' below work the same way.
                    .PeriodMinuteStart = -1
                    .OriginalForecastAmount = 0
                    .OriginalForecastTransaction = 0
                    .OriginalForecastQuantity = 0
                    .ActualAmount = 0
                    .ActualTransaction = 0
                    .ActualQuantity = 0
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .Interval = -1
                    ' -1 keeps the mirror ID in line with its reader and dictionary fallback
                    ' rather than Int64.MinValue.
                    .MirrorSalesItemID = -1
                    .MirrorDate = MxConstants.DATETIME_NULL
                End With
                ' The shared field is set only after every value has been assigned.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#End Region

#Region "   PropertyInformation Inner Class   "

    ''' <summary>
    ''' The collection is rebuilt by reflection on each call, in the same order as Items.
    ''' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property requires
    ''' updating its string here.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties As New RENVATEC.Utilities.PropertyInfoCollection()
        dim classType as Type = GetType(ForecastingCache)
        properties.Add(classType.GetProperty("EntityID"))
        properties.Add(classType.GetProperty("SalesItemID"))
        properties.Add(classType.GetProperty("ItemID"))
        properties.Add(classType.GetProperty("Date"))
        properties.Add(classType.GetProperty("PeriodMinuteStart"))
        properties.Add(classType.GetProperty("OriginalForecastAmount"))
        properties.Add(classType.GetProperty("OriginalForecastTransaction"))
        properties.Add(classType.GetProperty("OriginalForecastQuantity"))
        properties.Add(classType.GetProperty("ActualAmount"))
        properties.Add(classType.GetProperty("ActualTransaction"))
        properties.Add(classType.GetProperty("ActualQuantity"))
        properties.Add(classType.GetProperty("StartDate"))
        properties.Add(classType.GetProperty("EndDate"))
        properties.Add(classType.GetProperty("Interval"))
        properties.Add(classType.GetProperty("MirrorSalesItemID"))
        properties.Add(classType.GetProperty("MirrorDate"))
        Return properties
    End Function

    ''' <summary>
    ''' ForecastingCacheList.CreateReader uses this, so the reader exposes the same sixteen
    ''' properties.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
End Namespace
