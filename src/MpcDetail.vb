' Holds one MPC detail entry (identifiers, trend overrides, adjustment and timing settings) and
' derives projection values from it. An instance is filled from a full argument list, an
' IDataReader row or an IDictionary, each by writing the backing fields directly. Later edits go
' through the property setters, which drop the cached Items dictionary and raise
' OnPropertyChanged. Computed properties turn stored 15-minute counts and percentages into minutes
' and multiply factors. Others pick which item, config type and date a projection should use,
' falling back to this entry's own values when the trend overrides are unset.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

''' <summary>
''' Serializable covers every instance field, including the lazily built _items cache and the
''' auto-property backing fields of CurrentProjected and CurrentSold, but not the Shared _empty
''' instance.
''' </summary>
<Serializable()> _
Public Class MpcDetail
  Inherits EntityBase

  ''' <summary>
  ''' Unit size in minutes for stored interval counts: IntervalInMinute and HoldTimeInMinute both
  ''' multiply by it, so a stored value of 3 means 45 minutes.
  ''' </summary>
  Private Const MinimumInterval As Integer = 15

  ''' <summary>
  '''   Gets or sets the current projected.
  ''' </summary>
  ''' <value>The current projected.</value>
  Public Property CurrentProjected As Double = 0

  ''' <summary>
  '''   Gets or sets the current sold.
  ''' </summary>
  ''' <value>The current sold.</value>
  Public Property CurrentSold As Double = 0

  ''' <summary>
  '''   Gets the interval in minute.
  ''' </summary>
  ''' <value>The interval in minute.</value>
  Public ReadOnly Property IntervalInMinute As Integer
    Get
      ' ProjectionInterval counts 15-minute units, so 2 gives 30. The reader and dictionary
      ' constructors and Empty use Integer.MinValue when no value is present, and multiplying that
      ' raises an OverflowException under Visual Basic's default checked integer arithmetic.
      Return ProjectionInterval * MinimumInterval
    End Get
  End Property

  ''' <summary>
  '''   Gets the hold time in minute.
  ''' </summary>
  ''' <value>The hold time in minute.</value>
  Public ReadOnly Property HoldTimeInMinute As Integer
    Get
      ' Same conversion as IntervalInMinute, applied to HoldTime: 4 gives 60 minutes, and the
      ' Integer.MinValue placeholder overflows the same way.
      Return HoldTime * MinimumInterval
    End Get
  End Property

  ''' <summary>
  '''   Gets the orginal pm adjustment multiply factor for pocket manager.
  ''' </summary>
  ''' <value>The pm adjustment.</value>
  Public ReadOnly Property OrgPMAdjustmentPerc As Decimal
    Get
      ' Zero is the result whenever there is no positive projection, which also keeps the division
      ' below away from a zero or negative base.
      Dim adjustment As Decimal = 0
      If (CurrentProjected > 0) Then
        ' Percent by which sales differ from the projection, rounded to one decimal place. Sold
        ' 100 against projected 80 gives (20 / 80) * 100 = 25.0, and sold 60 against 80 gives
        ' -25.0. Math.Round on a Decimal with a digit count rounds midpoints to even, so 12.25
        ' becomes 12.2.
        adjustment = Math.Round(CType(((CurrentSold - CurrentProjected) / CurrentProjected) * 100, Decimal), 1)
      End If

      Return adjustment
    End Get
  End Property

  ''' <summary>
  '''   Gets the original pocket manager adjustment factor to multiply with the
  '''   project quantity.
  ''' </summary>
  ''' <value>The orginal pocket manager adjustment factor.</value>
  Public ReadOnly Property OrgPMAdjustmentMultiplyFactor As Double
    Get
      ' Turns the percentage into a factor: 25.0 becomes 1.25, -25.0 becomes 0.75, and the zero
      ' case becomes 1, which leaves a projection unchanged.
      Return CType(((OrgPMAdjustmentPerc / 100) + 1), Double)
    End Get
  End Property

  ''' <summary>
  '''   Gets the actual pocket manager adjustment factor to multiply with the
  '''   project quantity.
  ''' </summary>
  ''' <value>The actual pocket manager adjustment factor.</value>
  Public ReadOnly Property ActualPMAdjustmentMultiplyFactor As Double
    Get
      ' The stored percentage is optional. When present it is converted like OrgPMAdjustmentPerc,
      ' with Decimal division before the conversion to Double, so -10 gives 0.9.
      If (ActualPMAdjustment.HasValue()) Then
        Return CType(((ActualPMAdjustment.Value() / 100) + 1), Double)
      End If

      ' Without a stored value the factor is neutral, so multiplying a projection by it changes
      ' nothing.
      Return 1
    End Get
  End Property

  ''' <summary>
  '''   Gets the adjustment multiply factor for MPC.
  ''' </summary>
  ''' <value>The adjustment factor.</value>
  Public ReadOnly Property AdjustmentMultiplyFactor As Double
    Get
      ' Adjustment is an integer percentage. Visual Basic's / operator divides as floating point,
      ' so 15 gives 1.15 rather than truncating to 1, and the default 0 gives 1.
      Return (Adjustment / 100) + 1
    End Get
  End Property

  ''' <summary>
  '''   Get projection date based on selected date and
  '''   TrendByDate.
  ''' </summary>
  ''' <param name="selectedDate">Assume it is not min date.</param>
  ''' <returns>The date to project</returns>
  Public Function GetProjectionDate(ByVal selectedDate As Date) As Date
    ' A trend date other than the DATETIME_NULL marker overrides the caller's date. The reader and
    ' dictionary constructors and Empty all set that marker when no trend date is supplied.
    If TrendByDate <> MxConstants.DATETIME_NULL Then
      Return TrendByDate
    End If

    ' With no override, the projection runs on the date the caller chose.
    Return selectedDate
  End Function

  ''' <summary>
  '''   This is the item id that should be use to get the projection
  ''' </summary>
  Public ReadOnly Property ProjectionItemId As Long
    Get
      ' Only a positive TrendByProduct counts as set. Zero and the Long.MinValue placeholder used
      ' by the constructors and Empty both fall back to this entry's ItemID.
      If TrendByProduct > 0 Then
        Return TrendByProduct
      End If

      Return ItemID
    End Get
  End Property

  ''' <summary>
  '''   Get the MpcConfigType that should be used to get the projection.
  '''   Only available if TrendByProduct is not empty
  ''' </summary>
  Public ReadOnly Property ProjectionMpcConfigTypeId As Integer
    Get
      ' Uses the same positive test as ProjectionItemId. CInt narrows the Long to Integer and
      ' throws OverflowException when the value lies outside the Integer range, which includes the
      ' Long.MinValue placeholder when MPCConfigTypeID was never loaded.
      If TrendByProductMPCConfigTypeID > 0 Then
        Return CInt(TrendByProductMPCConfigTypeID)
      End If

      Return CInt(MPCConfigTypeID)
    End Get
  End Property

  Public Overridable Property MPCItemDetailID As Long
    Get
      Return _mPCItemDetailID
    End Get
    Set(ByVal value As Long)
      ' Every persisted setter follows this shape: assign only on a real change, clear the cached
      ' Items dictionary, then raise OnPropertyChanged with the property name. Clearing _items
      ' before the notification means a handler that reads Items already sees the new value.
      ' Assigning an equal value does nothing and raises no notification.
      If _mPCItemDetailID <> value Then

        _mPCItemDetailID = value
        _items = Nothing
        OnPropertyChanged("MPCItemDetailID")
      End If
    End Set
  End Property
  Private _mPCItemDetailID As Long
  Public Overridable Property MPCID As Long
    Get
      Return _mPCID
    End Get
    Set(ByVal value As Long)
      If _mPCID <> value Then

        _mPCID = value
        _items = Nothing
        OnPropertyChanged("MPCID")
      End If
    End Set
  End Property
  Private _mPCID As Long
  Public Overridable Property MPCConfigTypeID As Long
    Get
      Return _mPCConfigTypeID
    End Get
    Set(ByVal value As Long)
      If _mPCConfigTypeID <> value Then

        _mPCConfigTypeID = value
        _items = Nothing
        OnPropertyChanged("MPCConfigTypeID")
      End If
    End Set
  End Property
  Private _mPCConfigTypeID As Long
  Public Overridable Property ItemID As Long
    Get
      Return _itemID
    End Get
    Set(ByVal value As Long)
      If _itemID <> value Then

        _itemID = value
        _items = Nothing
        OnPropertyChanged("ItemID")
      End If
    End Set
  End Property
  Private _itemID As Long
  Public Overridable Property SalesItemID As Long
    Get
      Return _salesItemID
    End Get
    Set(ByVal value As Long)
      If _salesItemID <> value Then

        _salesItemID = value
        _items = Nothing
        OnPropertyChanged("SalesItemID")
      End If
    End Set
  End Property
  Private _salesItemID As Long
  Public Overridable Property TrendByDate As Date
    Get
      Return _trendByDate
    End Get
    Set(ByVal value As Date)
      ' Dates compare by value, so assigning the same date again raises no notification.
      If _trendByDate <> value Then

        _trendByDate = value
        _items = Nothing
        OnPropertyChanged("TrendByDate")
      End If
    End Set
  End Property
  Private _trendByDate As Date
  Public Overridable Property ActualSales As Boolean
    Get
      Return _actualSales
    End Get
    Set(ByVal value As Boolean)
      If _actualSales <> value Then

        _actualSales = value
        _items = Nothing
        OnPropertyChanged("ActualSales")
      End If
    End Set
  End Property
  Private _actualSales As Boolean
  Public Overridable Property TrendByProduct As Long
    Get
      Return _trendByProduct
    End Get
    Set(ByVal value As Long)
      If _trendByProduct <> value Then

        _trendByProduct = value
        _items = Nothing
        OnPropertyChanged("TrendByProduct")
      End If
    End Set
  End Property
  Private _trendByProduct As Long
  Public Overridable Property TrendByProductMPCConfigTypeID As Long
    Get
      Return _trendByProductMPCConfigTypeID
    End Get
    Set(ByVal value As Long)
      If _trendByProductMPCConfigTypeID <> value Then

        _trendByProductMPCConfigTypeID = value
        _items = Nothing
        OnPropertyChanged("TrendByProductMPCConfigTypeID")
      End If
    End Set
  End Property
  Private _trendByProductMPCConfigTypeID As Long
  Public Overridable Property TrendByProductDescription As String
    Get
      Return _trendByProductDescription
    End Get
    Set(value As String)
      ' AndAlso binds tighter than OrElse, so this reads as (old set and different) or (old
      ' Nothing and new set). Going from text to Nothing counts as a change, since Equals(Nothing)
      ' is False, while Nothing to Nothing does not.
      If _trendByProductDescription IsNot Nothing AndAlso Not _trendByProductDescription.Equals(value) OrElse _
          _trendByProductDescription Is Nothing AndAlso value IsNot Nothing Then
        _trendByProductDescription = value
        _items = Nothing
        OnPropertyChanged("TrendByProductDescription")
      End If
    End Set
  End Property
  Private _trendByProductDescription As String
  Public Overridable Property Adjustment As Integer
    Get
      Return _adjustment
    End Get
    Set(ByVal value As Integer)
      If _adjustment <> value Then

        _adjustment = value
        _items = Nothing
        OnPropertyChanged("Adjustment")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Starting at 0 makes AdjustmentMultiplyFactor 1 on a new instance; the reader and dictionary
  ''' constructors also fall back to 0.
  ''' </summary>
  Private _adjustment As Integer = 0
  Public Overridable Property Description As String
    Get
      Return _description
    End Get
    Set(value As String)
      If _description IsNot Nothing AndAlso Not _description.Equals(value) OrElse _
          _description Is Nothing AndAlso value IsNot Nothing Then
        _description = value
        _items = Nothing
        OnPropertyChanged("Description")
      End If
    End Set
  End Property
  Private _description As String
  Public Overridable Property Divisor As Integer
    Get
      Return _divisor
    End Get
    Set(ByVal value As Integer)
      If _divisor <> value Then

        _divisor = value
        _items = Nothing
        OnPropertyChanged("Divisor")
      End If
    End Set
  End Property
  Private _divisor As Integer
  Public Overridable Property HoldTime As Integer
    Get
      Return _holdTime
    End Get
    Set(ByVal value As Integer)
      If _holdTime <> value Then

        _holdTime = value
        _items = Nothing
        OnPropertyChanged("HoldTime")
      End If
    End Set
  End Property
  Private _holdTime As Integer
  Public Overridable Property CookTime As Integer
    Get
      Return _cookTime
    End Get
    Set(ByVal value As Integer)
      If _cookTime <> value Then

        _cookTime = value
        _items = Nothing
        OnPropertyChanged("CookTime")
      End If
    End Set
  End Property
  Private _cookTime As Integer
  Public Overridable Property ProjectionInterval As Integer
    Get
      Return _projectionInterval
    End Get
    Set(ByVal value As Integer)
      If _projectionInterval <> value Then

        _projectionInterval = value
        _items = Nothing
        OnPropertyChanged("ProjectionInterval")
      End If
    End Set
  End Property
  Private _projectionInterval As Integer
  Public Overridable Property Refresh As Boolean
    Get
      Return _refresh
    End Get
    Set(ByVal value As Boolean)
      If _refresh <> value Then

        _refresh = value
        _items = Nothing
        OnPropertyChanged("Refresh")
      End If
    End Set
  End Property
  Private _refresh As Boolean
  Public Overridable Property ItemCode As String
    Get
      Return _itemCode
    End Get
    Set(value As String)
      ' String.Equals is ordinal and case-sensitive, so changing only the letter case of a code
      ' counts as a change and rebuilds Items.
      If _itemCode IsNot Nothing AndAlso Not _itemCode.Equals(value) OrElse _
          _itemCode Is Nothing AndAlso value IsNot Nothing Then
        _itemCode = value
        _items = Nothing
        OnPropertyChanged("ItemCode")
      End If
    End Set
  End Property
  Private _itemCode As String

  Public Overridable Property UsePMAdjustment As Boolean
    Get
      Return _usePMAdjustment
    End Get
    Set(ByVal value As Boolean)
      If _usePMAdjustment <> value Then

        _usePMAdjustment = value
        _items = Nothing
        OnPropertyChanged("UsePMAdjustment")
      End If
    End Set
  End Property
  Private _usePMAdjustment As Boolean

  Public Overridable Property OverrideCalculatedPMAdjustment As Boolean
    Get
      Return _overrideCalculatedPMAdjustment
    End Get
    Set(ByVal value As Boolean)
      If _overrideCalculatedPMAdjustment <> value Then

        _overrideCalculatedPMAdjustment = value
        _items = Nothing
        OnPropertyChanged("OverrideCalculatedPMAdjustment")
      End If
    End Set
  End Property
  Private _overrideCalculatedPMAdjustment As Boolean

  Public Overridable Property ActualPMAdjustment As Decimal?
    Get
      Return _actualPMAdjustment
    End Get
    Set(ByVal value As Decimal?)
      ' A change is detected when the old value was Nothing and the new one is set, or when the
      ' old value is set and not equal to the new one. Clearing to Nothing counts as a change.
      ' This setter resets _items like the others.
      If _actualPMAdjustment Is Nothing AndAlso value IsNot Nothing _
          OrElse _actualPMAdjustment IsNot Nothing AndAlso Not _actualPMAdjustment.Value.Equals(value) Then

        _actualPMAdjustment = value
        _items = Nothing
        OnPropertyChanged("ActualPMAdjustment")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Nothing means no stored percentage, in which case ActualPMAdjustmentMultiplyFactor returns 1.
  ''' </summary>
  Private _actualPMAdjustment As Decimal?

  Public Overridable Property PMStartTime As Date?
    Get
      Return _pMStartTime
    End Get
    Set(ByVal value As Date?)
      ' This uses the same comparison as ActualPMAdjustment. Clearing to Nothing counts as a
      ' change, and _items is reset.
      If _pMStartTime Is Nothing AndAlso value IsNot Nothing _
          OrElse _pMStartTime IsNot Nothing AndAlso Not _pMStartTime.Value.Equals(value) Then

        _pMStartTime = value
        _items = Nothing
        OnPropertyChanged("PMStartTime")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Nothing when no start time is stored; both data-source constructors fall back to Nothing as
  ''' well.
  ''' </summary>
  Private _pMStartTime As Date?

  Public Overridable Property ReportDisplayType As Byte
    Get
      Return _reportDisplayType
    End Get
    Set(ByVal value As Byte)
      If _reportDisplayType <> value Then

        _reportDisplayType = value
        _items = Nothing
        OnPropertyChanged("ReportDisplayType")
      End If
    End Set
  End Property
  Private _reportDisplayType As Byte

  ''' <summary>
  ''' Leaves every field at its type default (0, False or Nothing), not the placeholders that Empty
  ''' assigns, and _items starts as Nothing.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Fills the backing fields directly rather than through the setters, so no OnPropertyChanged is
  ''' raised and _items stays Nothing until Items is first read. CurrentProjected and CurrentSold
  ''' are not parameters and stay 0.
  ''' </summary>
  Public Sub New(ByVal mPCItemDetailID As Long, _
             ByVal mPCID As Long, _
             ByVal mPCConfigTypeID As Long, _
             ByVal itemID As Long, _
             ByVal salesItemID As Long, _
             ByVal trendByDate As Date, _
             ByVal actualSales As Boolean, _
             ByVal trendByProduct As Long, _
             ByVal trendByProductMPCConfigTypeID As Long, _
             ByVal trendByProductDescription As String, _
             ByVal adjustment As Integer, _
             ByVal description As String, _
             ByVal divisor As Integer, _
             ByVal holdTime As Integer, _
             ByVal cookTime As Integer, _
             ByVal projectionInterval As Integer, _
             ByVal refresh As Boolean, _
             ByVal itemCode As String, _
             ByVal usePMAdjustment As Boolean, _
             ByVal overrideCalculatedPMAdjustment As Boolean, _
             ByVal actualPMAdjustment As Decimal?, _
             ByVal pMStartTime As Date?, _
             ByVal reportDisplayType As Byte)
    _mPCItemDetailID = mPCItemDetailID
    _mPCID = mPCID
    _mPCConfigTypeID = mPCConfigTypeID
    _itemID = itemID
    _salesItemID = salesItemID
    _trendByDate = trendByDate
    _actualSales = actualSales
    _trendByProduct = trendByProduct
    _trendByProductMPCConfigTypeID = trendByProductMPCConfigTypeID
    _trendByProductDescription = trendByProductDescription
    _adjustment = adjustment
    _description = description
    _divisor = divisor
    _holdTime = holdTime
    _cookTime = cookTime
    _projectionInterval = projectionInterval
    _refresh = refresh
    _itemCode = itemCode
    _usePMAdjustment = usePMAdjustment
    _overrideCalculatedPMAdjustment = overrideCalculatedPMAdjustment
    _actualPMAdjustment = actualPMAdjustment
    _pMStartTime = pMStartTime
    _reportDisplayType = reportDisplayType
  End Sub

  Public Sub New(ByVal reader As IDataReader)
    ' Closes the reader once the fields are read, so this overload suits a single row. Use the
    ' two-argument form with False to keep the reader open for further rows.
    Me.New(reader, True)
  End Sub

  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    ' Each column is looked up by name, with the third argument as its fallback. Numbers fall back
    ' to Long.MinValue or Integer.MinValue, TrendByDate to DATETIME_NULL, flags to False, text and
    ' the nullable fields to Nothing, and Adjustment and ReportDisplayType to 0. These are the
    ' placeholders the computed properties test against.
    _mPCItemDetailID = DataHelper.TryGetValueFromReader(Of Long)(reader, "MPCItemDetailID", Long.MinValue)
    _mPCID = DataHelper.TryGetValueFromReader(Of Long)(reader, "MPCID", Long.MinValue)
    _mPCConfigTypeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "MPCConfigTypeID", Long.MinValue)
    _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
    _salesItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
    _trendByDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "TrendByDate", MxConstants.DATETIME_NULL)
    _actualSales = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ActualSales", False)
    _trendByProduct = DataHelper.TryGetValueFromReader(Of Long)(reader, "TrendByProduct", Long.MinValue)
    _trendByProductMPCConfigTypeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TrendByProductMPCConfigTypeID", Long.MinValue)
    _trendByProductDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "TrendByProductDescription", Nothing)
    _adjustment = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Adjustment", 0)
    _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
    _divisor = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Divisor", Integer.MinValue)
    _holdTime = DataHelper.TryGetValueFromReader(Of Integer)(reader, "HoldTime", Integer.MinValue)
    _cookTime = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CookTime", Integer.MinValue)
    _projectionInterval = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ProjectionInterval", Integer.MinValue)
    _refresh = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Refresh", False)
    _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
    _usePMAdjustment = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UsePMAdjustment", False)
    _overrideCalculatedPMAdjustment = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "OverrideCalculatedPMAdjustment", False)
    _actualPMAdjustment = DataHelper.TryGetValueFromReader(Of Decimal?)(reader, "ActualPMAdjustment", Nothing)
    _pMStartTime = DataHelper.TryGetValueFromReader(Of Date?)(reader, "PMStartTime", Nothing)
    _reportDisplayType = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ReportDisplayType", 0)

    ' Closing happens only after every field is read. With False the caller keeps ownership of the
    ' reader and must close it.
    If closeAfterRead Then
      reader.Close()
    End If
  End Sub

  Public Sub New(ByVal dictionary As IDictionary)
    ' Uses the same keys and fallbacks as the reader constructor, except that missing text falls
    ' back to String.Empty instead of Nothing, so an absent string ends up empty here. The keys
    ' match those Items produces, and the dictionary itself is not kept.
    _mPCItemDetailID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MPCItemDetailID", Long.MinValue)
    _mPCID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MPCID", Long.MinValue)
    _mPCConfigTypeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MPCConfigTypeID", Long.MinValue)
    _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
    _salesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
    _trendByDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TrendByDate", MxConstants.DATETIME_NULL)
    _actualSales = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ActualSales", False)
    _trendByProduct = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TrendByProduct", Long.MinValue)
    _trendByProductMPCConfigTypeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TrendByProductMPCConfigTypeID", Long.MinValue)
    _trendByProductDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TrendByProductDescription", String.Empty)
    _adjustment = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Adjustment", 0)
    _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
    _divisor = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Divisor", Integer.MinValue)
    _holdTime = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "HoldTime", Integer.MinValue)
    _cookTime = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CookTime", Integer.MinValue)
    _projectionInterval = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ProjectionInterval", Integer.MinValue)
    _refresh = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Refresh", False)
    _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
    _usePMAdjustment = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UsePMAdjustment", False)
    _overrideCalculatedPMAdjustment = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "OverrideCalculatedPMAdjustment", False)
    _actualPMAdjustment = DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "ActualPMAdjustment", Nothing)
    _pMStartTime = DataHelper.TryGetValueFromDictionary(Of Date?)(dictionary, "PMStartTime", Nothing)
    _reportDisplayType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ReportDisplayType", 0)

  End Sub

  ''' <summary>
  ''' XmlIgnore keeps the cached dictionary out of XML serialization.
  ''' </summary>
  <System.Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Built lazily from the backing fields and reused until a setter clears it. Value-type
      ' fields are stored as boxed copies, so editing an entry does not change the entity.
      ' CurrentProjected and CurrentSold are not included and never clear it. Keys and their order
      ' match PropertyInformation.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        _items.Add("MPCItemDetailID", _mPCItemDetailID)
        _items.Add("MPCID", _mPCID)
        _items.Add("MPCConfigTypeID", _mPCConfigTypeID)
        _items.Add("ItemID", _itemID)
        _items.Add("SalesItemID", _salesItemID)
        _items.Add("TrendByDate", _trendByDate)
        _items.Add("ActualSales", _actualSales)
        _items.Add("TrendByProduct", _trendByProduct)
        _items.Add("TrendByProductMPCConfigTypeID", _trendByProductMPCConfigTypeID)
        _items.Add("TrendByProductDescription", _trendByProductDescription)
        _items.Add("Adjustment", _adjustment)
        _items.Add("Description", _description)
        _items.Add("Divisor", _divisor)
        _items.Add("HoldTime", _holdTime)
        _items.Add("CookTime", _cookTime)
        _items.Add("ProjectionInterval", _projectionInterval)
        _items.Add("Refresh", _refresh)
        _items.Add("ItemCode", _itemCode)
        _items.Add("UsePMAdjustment", _usePMAdjustment)
        _items.Add("OverrideCalculatedPMAdjustment", _overrideCalculatedPMAdjustment)
        ' A nullable that holds Nothing boxes to Nothing, so these two entries may hold Nothing
        ' rather than a value.
        _items.Add("ActualPMAdjustment", _actualPMAdjustment)
        _items.Add("PMStartTime", _pMStartTime)
        _items.Add("ReportDisplayType", _reportDisplayType)
      End If
      Return _items
    End Get
  End Property
  ''' <summary>
  ''' Nothing until Items is first read, and again after any persisted setter changes a value.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

  Public Shared ReadOnly Property Empty() As MpcDetail
    Get
      ' Creates the placeholder instance once and returns that same object on every later call, so
      ' a change made through it is seen by all callers.
      If _empty Is Nothing Then
        _empty = New MpcDetail()
        ' Values go through the setters, so each one that differs from the fresh defaults raises
        ' OnPropertyChanged. Adjustment, the False flags, ReportDisplayType and the Nothing
        ' nullables already equal their defaults and raise nothing. Strings become String.Empty
        ' here, unlike the Nothing of the parameterless constructor.
        With _empty
          .MPCItemDetailID = Long.MinValue
          .MPCID = Long.MinValue
          .MPCConfigTypeID = Long.MinValue
          .ItemID = Long.MinValue
          .SalesItemID = Long.MinValue
          .TrendByDate = MxConstants.DATETIME_NULL
          .ActualSales = False
          .TrendByProduct = Long.MinValue
          .TrendByProductMPCConfigTypeID = Long.MinValue
          .TrendByProductDescription = String.Empty
          .Adjustment = 0
          .Description = String.Empty
          .Divisor = Integer.MinValue
          .HoldTime = Integer.MinValue
          .CookTime = Integer.MinValue
          .ProjectionInterval = Integer.MinValue
          .Refresh = False
          .ItemCode = String.Empty
          .UsePMAdjustment = False
          .OverrideCalculatedPMAdjustment = False
          .ActualPMAdjustment = Nothing
          .PMStartTime = Nothing
          .ReportDisplayType = 0
        End With
      End If
      Return _empty
    End Get
  End Property
  ''' <summary>
  ''' Being Shared, this field exists once per application domain and is not part of any instance's
  ''' serialized state.
  ''' </summary>
  Private Shared _empty As MpcDetail

  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' Builds a new collection on each call by looking up the 23 persisted properties by name, in
    ' the same order as the Items keys. Type.GetProperty returns Nothing for a name that matches
    ' no public property, so renaming a property without updating its string here adds Nothing.
    ' Computed properties, CurrentProjected and CurrentSold are left out.
    Dim pic As New PropertyInfoCollection
    Dim type As System.Type = GetType(MpcDetail)
    pic.Add(type.GetProperty("MPCItemDetailID"))
    pic.Add(type.GetProperty("MPCID"))
    pic.Add(type.GetProperty("MPCConfigTypeID"))
    pic.Add(type.GetProperty("ItemID"))
    pic.Add(type.GetProperty("SalesItemID"))
    pic.Add(type.GetProperty("TrendByDate"))
    pic.Add(type.GetProperty("ActualSales"))
    pic.Add(type.GetProperty("TrendByProduct"))
    pic.Add(type.GetProperty("TrendByProductMPCConfigTypeID"))
    pic.Add(type.GetProperty("TrendByProductDescription"))
    pic.Add(type.GetProperty("Adjustment"))
    pic.Add(type.GetProperty("Description"))
    pic.Add(type.GetProperty("Divisor"))
    pic.Add(type.GetProperty("HoldTime"))
    pic.Add(type.GetProperty("CookTime"))
    pic.Add(type.GetProperty("ProjectionInterval"))
    pic.Add(type.GetProperty("Refresh"))
    pic.Add(type.GetProperty("ItemCode"))
    pic.Add(type.GetProperty("UsePMAdjustment"))
    pic.Add(type.GetProperty("OverrideCalculatedPMAdjustment"))
    pic.Add(type.GetProperty("ActualPMAdjustment"))
    pic.Add(type.GetProperty("PMStartTime"))
    pic.Add(type.GetProperty("ReportDisplayType"))
    Return pic
  End Function

  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' Reader-based loading uses the same property list, and each call returns a fresh collection
    ' from PropertyInformation.
    Return PropertyInformation()
  End Function


End Class
