' Holds one forecast comparison row for a date and item type, with actual, projected, fixed,
' adjusted and planned amounts, counts and quantities. It derives percentage variances and
' adjustment factors from those values. Instances come from explicit values, a data reader, a
' dictionary or another instance. The reader and dictionary constructors fall back to zero for
' most fields and to minimum-value markers for identifiers, AmountFixed, CountFixed and Plan. Add
' folds one row into another and skips marker-valued fields. Every setter discards the cached
' Items dictionary, so the next read of Items rebuilds it from the current fields.
Imports RENVATEC.Utilities

<Serializable()> Public Class ForecastComparison
    Inherits MxBusinessObject

    Private _forecastEntryId As Long
    Private _date As DateTime
    Private _forecastItemType As Int16
    Private _amountActual As Decimal = 0
    Private _amountProjected As Decimal = 0
    ''' <summary>
    ''' _amountFixed, _countFixed and _plan have no initializer, so after the parameterless
    ''' constructor they start at zero, not at the marker values that the reader and dictionary
    ''' constructors use for them.
    ''' </summary>
    Private _amountFixed As Decimal
    Private _amountAdjusted As Decimal = 0
    Private _countActual As Int32 = 0
    Private _countProjected As Int32 = 0
    Private _countFixed As Int32
    Private _countAdjusted As Int32 = 0
    Private _plan As Decimal
    Private _quantityActual As Decimal = 0
    Private _quantityProjected As Decimal = 0
    Private _quantityAdjusted As Decimal = 0
    Private _hasAdjustment As Boolean
    ''' <summary>
    ''' Lazily built snapshot of the field values, exposed by Items; Nothing means it is not built
    ''' yet or is stale, and each property setter resets it to Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#Region " Read-Only Properties "

    ''' <summary>
    ''' Percentage by which AmountActual differs from AmountProjected, computed in Decimal and
    ''' converted to Double; actual 110 and projected 100 give (110 - 100) / 100 * 100 = 10. A zero
    ''' projection would divide by zero, so Double.MinValue is returned as a no-value marker
    ''' instead.
    ''' </summary>
    Public ReadOnly Property AmountProjectedVariance() As Double
        Get
            If (Me.AmountProjected = 0) Then
                Return Double.MinValue
            Else
                Return CDbl((Me.AmountActual - Me.AmountProjected) / Me.AmountProjected * 100)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the Double.MinValue marker to 0 so callers can display or sum the result directly; a
    ''' true 0 variance and a missing projection then look the same.
    ''' </summary>
    Public ReadOnly Property AmountProjectedVarianceZero() As Double
        Get
            If (Me.AmountProjectedVariance = Double.MinValue) Then
                Return 0
            Else
                Return Me.AmountProjectedVariance
            End If
        End Get
    End Property
    ''' <summary>
    ''' Actual amount against adjusted amount as a percentage; actual 90 and adjusted 120 give (90 -
    ''' 120) / 120 * 100 = -25, and a zero adjusted amount yields the Double.MinValue marker.
    ''' </summary>
    Public ReadOnly Property AmountAdjustedVariance() As Double
        Get
            If (Me.AmountAdjusted = 0) Then
                Return Double.MinValue
            Else
                Return CDbl((Me.AmountActual - Me.AmountAdjusted) / Me.AmountAdjusted * 100)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Marker mapped to 0, as in AmountProjectedVarianceZero.
    ''' </summary>
    Public ReadOnly Property AmountAdjustedVarianceZero() As Double
        Get
            If (Me.AmountAdjustedVariance = Double.MinValue) Then
                Return 0
            Else
                Return Me.AmountAdjustedVariance
            End If
        End Get
    End Property
    ''' <summary>
    ''' Ratio of actual to adjusted amount, such as 150 / 120 = 1.25; unlike the variance properties
    ''' it returns 0, not Double.MinValue, when the adjusted amount is zero.
    ''' </summary>
    Public ReadOnly Property AmountAdjustmentFactor() As Double
        Get
            If Me.AmountAdjusted = 0 Then
                Return 0
            Else
                Return Me.AmountActual / Me.AmountAdjusted
            End If
        End Get
    End Property
    ''' <summary>
    ''' Visual Basic / on two Int32 values yields a Double, so 7 actual over 4 adjusted gives 1.75
    ''' rather than a truncated 1; a zero adjusted count returns 0.
    ''' </summary>
    Public ReadOnly Property CountAdjustmentFactor() As Double
        Get
            If (Me.CountAdjusted = 0) Then
                Return 0
            Else
                Return Me.CountActual / Me.CountAdjusted
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plan counts as absent when it is zero or equals the constructed negative decimal that the
    ''' reader, dictionary and Empty use as the Plan fallback, and both cases return
    ''' Double.MinValue; otherwise actual 80 against plan 100 gives -20.
    ''' </summary>
    Public ReadOnly Property PlanVariance() As Double
        Get
            If Me.Plan = 0 OrElse Me.Plan = New Decimal(-1, -1, -1, True, 0) Then
                Return Double.MinValue
            Else
                Return (Me.AmountActual - Me.Plan) / Me.Plan * 100
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the PlanVariance marker to 0.
    ''' </summary>
    Public ReadOnly Property PlanVarianceZero() As Double
        Get
            If Me.PlanVariance = Double.MinValue Then
                Return 0
            Else
                Return Me.PlanVariance
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Int32 counts are divided with floating /, so 12 actual and 10 projected give 20 rather
    ''' than an integer-truncated value; a zero projected count returns the Double.MinValue marker.
    ''' </summary>
    Public ReadOnly Property CountProjectedVariance() As Double
        Get
            If (Me.CountProjected = 0) Then
                Return Double.MinValue
            Else
                Return (Me.CountActual - Me.CountProjected) / Me.CountProjected * 100
            End If
        End Get
    End Property
    Public ReadOnly Property CountProjectedVarianceZero() As Double
        Get
            If (Me.CountProjectedVariance = Double.MinValue) Then
                Return 0
            Else
                Return Me.CountProjectedVariance
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same pattern against CountAdjusted; 9 actual and 12 adjusted give (9 - 12) / 12 * 100 = -25.
    ''' </summary>
    Public ReadOnly Property CountAdjustedVariance() As Double
        Get
            If (Me.CountAdjusted = 0) Then
                Return Double.MinValue
            Else
                Return (Me.CountActual - Me.CountAdjusted) / Me.CountAdjusted * 100
            End If
        End Get
    End Property
    Public ReadOnly Property CountAdjustedVarianceZero() As Double
        Get
            If (Me.CountAdjustedVariance = Double.MinValue) Then
                Return 0
            Else
                Return Me.CountAdjustedVariance
            End If
        End Get
    End Property
    ''' <summary>
    ''' Derived from Date through MxDataUtility.SqlDayOfWeek; ForecastComparisonList.Search compares
    ''' against this value, so callers passing a day number there must use the same numbering.
    ''' </summary>
    Public ReadOnly Property DayOfWeek() As Integer
        Get
            Return MxDataUtility.SqlDayOfWeek(Me.Date)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Divides AmountActual by divisor and rounds it with the rule in GetAmountRoundedForMpc.
    ''' </summary>
    Public Function GetAmountActualRoundedForMpc(ByVal divisor As Integer) As Double
        Return Me.GetAmountRoundedForMpc(divisor, Me.AmountActual)
    End Function
    Public Function GetAmountProjectedRoundedForMpc(ByVal divisor As Integer) As Double
        Return Me.GetAmountRoundedForMpc(divisor, Me.AmountProjected)
    End Function
    ''' <summary>
    ''' Divides in Decimal and rounds up only when the fractional part is at least 0.1, otherwise
    ''' down: 250 / 100 = 2.5 gives 3, while 205 / 100 = 2.05 gives 2. The fraction is measured from
    ''' the floor, so -2.5 (floor -3, fraction 0.5) gives -2. A divisor of 0 makes the Decimal
    ''' division throw.
    ''' </summary>
    Private Function GetAmountRoundedForMpc(ByVal divisor As Integer, ByVal amount As Decimal) As Double
        Dim result As Double
        Dim temp As Decimal = amount / divisor
        If (temp - Math.Floor(temp)) >= 0.1D Then
            result = Math.Ceiling(temp)
        Else
            result = Math.Floor(temp)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Accumulates another row's amounts and counts into this one field by field, leaving
    ''' identifiers, Date, quantities and HasAdjustment unchanged. A value on extra equal to its
    ''' type's MinValue counts as missing and is skipped. For AmountFixed, Plan and CountFixed, a
    ''' MinValue already on this side is replaced by the incoming value rather than added to, so the
    ''' marker never enters the total; for example CountFixed MinValue plus 5 gives 5, then plus 3
    ''' gives 8. Every assignment goes through a setter, which resets the Items cache.
    ''' </summary>
    Public Sub Add(ByVal extra As ForecastComparison)
        With extra
            If .AmountActual <> Decimal.MinValue Then
                Me.AmountActual += .AmountActual
            End If
            If .AmountAdjusted <> Decimal.MinValue Then
                Me.AmountAdjusted += .AmountAdjusted
            End If
            If .AmountFixed <> Decimal.MinValue Then
                If Me.AmountFixed = Decimal.MinValue Then
                    Me.AmountFixed = .AmountFixed
                Else
                    Me.AmountFixed += .AmountFixed
                End If
            End If
            If .AmountProjected <> Decimal.MinValue Then
                Me.AmountProjected += .AmountProjected
            End If
            If .Plan <> Decimal.MinValue Then
                If Me.Plan = Decimal.MinValue Then
                    Me.Plan = .Plan
                Else
                    Me.Plan += .Plan
                End If
            End If
            If .CountActual <> Integer.MinValue Then
                Me.CountActual += .CountActual
            End If
            If .CountAdjusted <> Integer.MinValue Then
                Me.CountAdjusted += .CountAdjusted
            End If
            If .CountFixed <> Integer.MinValue Then
                If Me.CountFixed = Integer.MinValue Then
                    Me.CountFixed = .CountFixed
                Else
                    Me.CountFixed += .CountFixed
                End If
            End If
            If .CountProjected <> Integer.MinValue Then
                Me.CountProjected += .CountProjected
            End If
        End With
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Every setter here stores the value and then sets _items to Nothing so Items is rebuilt on
    ''' next access; a new property must do the same or Items will report stale values.
    ''' </summary>
    Public Property ForecastEntryId() As Long
        Get
            Return _forecastEntryId
        End Get
        Set(ByVal value As Long)
            _forecastEntryId = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Bracketed because Date is a Visual Basic keyword.
    ''' </summary>
    Public Property [Date]() As DateTime
        Get
            Return _date
        End Get
        Set(ByVal value As DateTime)
            _date = value
            _items = Nothing
        End Set
    End Property
    Public Property ForecastItemType() As Int16
        Get
            Return _forecastItemType
        End Get
        Set(ByVal value As Int16)
            _forecastItemType = value
            _items = Nothing
        End Set
    End Property
    Public Property AmountActual() As Decimal
        Get
            Return _amountActual
        End Get
        Set(ByVal value As Decimal)
            _amountActual = value
            _items = Nothing
        End Set
    End Property
    Public Property AmountProjected() As Decimal
        Get
            Return _amountProjected
        End Get
        Set(ByVal value As Decimal)
            _amountProjected = value
            _items = Nothing
        End Set
    End Property
    Public Property AmountFixed() As Decimal
        Get
            Return _amountFixed
        End Get
        Set(ByVal value As Decimal)
            _amountFixed = value
            _items = Nothing
        End Set
    End Property
    Public Property AmountAdjusted() As Decimal
        Get
            Return _amountAdjusted
        End Get
        Set(ByVal value As Decimal)
            _amountAdjusted = value
            _items = Nothing
        End Set
    End Property
    Public Property CountActual() As Int32
        Get
            Return _countActual
        End Get
        Set(ByVal value As Int32)
            _countActual = value
            _items = Nothing
        End Set
    End Property
    Public Property CountProjected() As Int32
        Get
            Return _countProjected
        End Get
        Set(ByVal value As Int32)
            _countProjected = value
            _items = Nothing
        End Set
    End Property
    Public Property CountFixed() As Int32
        Get
            Return _countFixed
        End Get
        Set(ByVal value As Int32)
            _countFixed = value
            _items = Nothing
        End Set
    End Property
    Public Property CountAdjusted() As Int32
        Get
            Return _countAdjusted
        End Get
        Set(ByVal value As Int32)
            _countAdjusted = value
            _items = Nothing
        End Set
    End Property
    Public Property Plan() As Decimal
        Get
            Return _plan
        End Get
        Set(ByVal value As Decimal)
            _plan = value
            _items = Nothing
        End Set
    End Property
    Public Property QuantityActual() As Decimal
        Get
            Return _quantityActual
        End Get
        Set(ByVal value As Decimal)
            _quantityActual = value
            _items = Nothing
        End Set
    End Property
    Public Property QuantityProjected() As Decimal
        Get
            Return _quantityProjected
        End Get
        Set(ByVal value As Decimal)
            _quantityProjected = value
            _items = Nothing
        End Set
    End Property
    Public Property QuantityAdjusted() As Decimal
        Get
            Return _quantityAdjusted
        End Get
        Set(ByVal value As Decimal)
            _quantityAdjusted = value
            _items = Nothing
        End Set
    End Property
    Public Property HasAdjustment() As Boolean
        Get
            Return _hasAdjustment
        End Get
        Set(ByVal value As Boolean)
            _hasAdjustment = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Leaves every field at its initializer value; Empty starts from this constructor and then
    ''' assigns its marker values through the setters.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Assigns every field directly with no fallback substitution, so callers pass zeros or marker
    ''' values themselves; _items is still Nothing on a new object, so no cache needs clearing.
    ''' </summary>
    Public Sub New( _
            ByVal forecastEntryId As Long, _
            ByVal [date] As DateTime, _
            ByVal forecastItemType As Int16, _
            ByVal amountActual As Decimal, _
            ByVal amountProjected As Decimal, _
            ByVal amountFixed As Decimal, _
            ByVal amountAdjusted As Decimal, _
            ByVal countActual As Int32, _
            ByVal countProjected As Int32, _
            ByVal countFixed As Int32, _
            ByVal countAdjusted As Int32, _
            ByVal plan As Decimal, _
            ByVal quantityActual As Decimal, _
            ByVal quantityProjected As Decimal, _
            ByVal quantityAdjusted As Decimal, _
            ByVal hasAdjustment As Boolean)

        Me._forecastEntryId = forecastEntryId
        Me._date = [date]
        Me._forecastItemType = forecastItemType
        Me._amountActual = amountActual
        Me._amountProjected = amountProjected
        Me._amountFixed = amountFixed
        Me._amountAdjusted = amountAdjusted
        Me._countActual = countActual
        Me._countProjected = countProjected
        Me._countFixed = countFixed
        Me._countAdjusted = countAdjusted
        Me._plan = plan
        Me._quantityActual = quantityActual
        Me._quantityProjected = quantityProjected
        Me._quantityAdjusted = quantityAdjusted
        Me._hasAdjustment = hasAdjustment
    End Sub
    ''' <summary>
    ''' Reads only the reader's current row and does not call Read, so the caller must position it
    ''' first. The fallbacks handed to TryGetValueFromReader are Long.MinValue, DATETIME_NULL and
    ''' Int16.MinValue for the identifying fields, marker values for AmountFixed, CountFixed and
    ''' Plan, which Add and PlanVariance test, and zero or False elsewhere. Pass closeAfterRead
    ''' False when several rows are read in turn, as ForecastComparisonList does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._forecastEntryId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastEntryId", Long.MinValue)
        Me._date = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "Date", MxConstants.DATETIME_NULL)
        Me._forecastItemType = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "ForecastItemType", Int16.MinValue)
        Me._amountActual = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountActual", 0D)
        Me._amountProjected = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountProjected", 0D)
        Me._amountFixed = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountFixed", New Decimal(-1, -1, -1, True, 0))
        Me._amountAdjusted = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountAdjusted", 0D)
        Me._countActual = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CountActual", 0)
        Me._countProjected = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CountProjected", 0)
        Me._countFixed = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CountFixed", Int32.MinValue)
        Me._countAdjusted = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "CountAdjusted", 0)
        Me._plan = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Plan", New Decimal(-1, -1, -1, True, 0))
        Me._quantityActual = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "QuantityActual", 0D)
        Me._quantityProjected = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "QuantityProjected", 0D)
        Me._quantityAdjusted = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "QuantityAdjusted", 0D)
        Me._hasAdjustment = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "HasAdjustment", False)
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same key names and fallbacks as the reader constructor; Items uses those key names
    ''' too, and its generic Dictionary also implements IDictionary, so it can be passed here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._forecastEntryId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastEntryId", Long.MinValue)
        Me._date = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "Date", MxConstants.DATETIME_NULL)
        Me._forecastItemType = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "ForecastItemType", Int16.MinValue)
        Me._amountActual = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountActual", 0D)
        Me._amountProjected = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountProjected", 0D)
        Me._amountFixed = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountFixed", New Decimal(-1, -1, -1, True, 0))
        Me._amountAdjusted = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountAdjusted", 0D)
        Me._countActual = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CountActual", 0)
        Me._countProjected = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CountProjected", 0)
        Me._countFixed = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CountFixed", Int32.MinValue)
        Me._countAdjusted = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "CountAdjusted", 0)
        Me._plan = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Plan", New Decimal(-1, -1, -1, True, 0))
        Me._quantityActual = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "QuantityActual", 0D)
        Me._quantityProjected = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "QuantityProjected", 0D)
        Me._quantityAdjusted = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "QuantityAdjusted", 0D)
        Me._hasAdjustment = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "HasAdjustment", False)
    End Sub
    ''' <summary>
    ''' Copies through the property setters, so each assignment also clears _items; the new object
    ''' builds its own cache.
    ''' </summary>
    Public Sub New(ByVal source As ForecastComparison)
        Me.ForecastEntryId = source.ForecastEntryId
        Me.Date = source.Date
        Me.ForecastItemType = source.ForecastItemType
        Me.AmountActual = source.AmountActual
        Me.AmountProjected = source.AmountProjected
        Me.AmountFixed = source.AmountFixed
        Me.AmountAdjusted = source.AmountAdjusted
        Me.CountActual = source.CountActual
        Me.CountProjected = source.CountProjected
        Me.CountFixed = source.CountFixed
        Me.CountAdjusted = source.CountAdjusted
        Me.Plan = source.Plan
        Me.QuantityActual = source.QuantityActual
        Me.QuantityProjected = source.QuantityProjected
        Me.QuantityAdjusted = source.QuantityAdjusted
        Me.HasAdjustment = source.HasAdjustment
    End Sub

#End Region

#Region " Framework "

    ''' <summary>
    ''' Builds the name-to-value dictionary once and reuses it until a setter resets _items. The
    ''' values are boxed copies of the fields taken at build time. XmlIgnore keeps this derived view
    ''' out of XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If (Me._items Is Nothing) Then
                Me._items = New Generic.Dictionary(Of String, Object)()
                Me._items.Add("ForecastEntryId", Me._forecastEntryId)
                Me._items.Add("Date", Me._date)
                Me._items.Add("ForecastItemType", Me._forecastItemType)
                Me._items.Add("AmountActual", Me._amountActual)
                Me._items.Add("AmountProjected", Me._amountProjected)
                Me._items.Add("AmountFixed", Me._amountFixed)
                Me._items.Add("AmountAdjusted", Me._amountAdjusted)
                Me._items.Add("CountActual", Me._countActual)
                Me._items.Add("CountProjected", Me._countProjected)
                Me._items.Add("CountFixed", Me._countFixed)
                Me._items.Add("CountAdjusted", Me._countAdjusted)
                Me._items.Add("Plan", Me._plan)
                Me._items.Add("QuantityActual", Me._quantityActual)
                Me._items.Add("QuantityProjected", Me._quantityProjected)
                Me._items.Add("QuantityAdjusted", Me._quantityAdjusted)
                Me._items.Add("HasAdjustment", Me._hasAdjustment)
            End If
            Return Me._items
        End Get
    End Property

#End Region

    Private Shared _empty As ForecastComparison
    ''' <summary>
    ''' Lazily created shared instance holding the same fallback values as the reader constructor;
    ''' every caller gets the same object, so setting a property on it changes what all later users
    ''' of Empty see.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ForecastComparison
        Get
            If (ForecastComparison._empty Is Nothing) Then
                ForecastComparison._empty = New ForecastComparison()
                With ForecastComparison._empty
                    .ForecastEntryId = Long.MinValue
                    .Date = MxConstants.DATETIME_NULL
                    .ForecastItemType = Int16.MinValue
                    .AmountActual = 0D
                    .AmountProjected = 0D
                    .AmountFixed = New Decimal(-1, -1, -1, True, 0)
                    .AmountAdjusted = 0D
                    .CountActual = 0
                    .CountProjected = 0
                    .CountFixed = Int32.MinValue
                    .CountAdjusted = 0
                    .Plan = New Decimal(-1, -1, -1, True, 0)
                    .QuantityActual = 0D
                    .QuantityProjected = 0D
                    .QuantityAdjusted = 0D
                    .HasAdjustment = False
                End With
            End If
            Return ForecastComparison._empty
        End Get
    End Property

End Class
