' Builds and applies per-day forecast adjustments for sales summary, sales item or inventory item
' projections. ForecastingAdjustmentGroup takes a shared pool of rules: relationships, introduced
' items, special events, scales, fixed overrides and caches. OrganiseAdjustmentInfo then creates
' one ForecastingAdjustment per id and day and keeps the non-empty ones in AdjustmentLookup.
' CalculateAdjustedForecast sums the differences those adjustments give for a projection and
' writes the adjusted and no-past-adjustment figures back onto it. OrganiseAdjustmentInfo must run
' first; otherwise the lookup is empty and the originals pass through apart from rounding.
' ForecastingAdjustmentId carries the entity, date and item keys of an adjustment, and
' ForecastingAdjustmentIdList holds them with key lookup, copy and data-reader support.
Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace Projections
    ''' <summary>
    ''' Groups the adjustments for one entity and one content type over the pool's date range. The
    ''' constructor sets the fields, OrganiseAdjustmentInfo fills the adjustment dictionary, and
    ''' CalculateAdjustedForecast reads it.
    ''' </summary>
    <Serializable()>
    Public Class ForecastingAdjustmentGroup
        ''' <summary>
        ''' Only the first entry of this rule list is read, for the week setting passed to each new
        ''' adjustment. It must hold at least one entry before OrganiseAdjustmentInfo runs.
        ''' </summary>
        Private _entityRules As ForecastingRuleEntityList
        ''' <summary>
        ''' Inventory item ids walked when ContentType is InventoryItem.
        ''' </summary>
        Private _itemIds As List(Of Long)
        ''' <summary>
        ''' Sales item ids walked when ContentType is SalesItem.
        ''' </summary>
        Private _salesItemIds As List(Of Long)
        ''' <summary>
        ''' Entity stamped on every adjustment created here. CalculateAdjustedForecast matches
        ''' projections against each adjustment's own entity id rather than this field.
        ''' </summary>
        Private _entityId As Long
        ''' <summary>
        ''' Start and end of the inclusive day range walked by OrganiseAdjustmentInfo; the
        ''' constructor copies both from the pool.
        ''' </summary>
        Private _startDate As Date
        Private _endDate As Date
        ''' <summary>
        ''' Decides which id list is walked, which id slot new adjustments fill, and which forecast
        ''' figure (transaction, amount or quantity) is adjusted.
        ''' </summary>
        Private _projectionType As ProjectionContentType
        ''' <summary>
        ''' Keyed by the string form of each adjustment's AdjustmentId; created on the first read of
        ''' AdjustmentLookup.
        ''' </summary>
        Private _adjustments As Dictionary(Of String, ForecastingAdjustment)

        Public Property EntityRules() As ForecastingRuleEntityList
            Get
                Return _entityRules
            End Get
            Set(ByVal value As ForecastingRuleEntityList)
                _entityRules = value
            End Set
        End Property

        Public Property ItemIds() As List(Of Long)
            Get
                Return _itemIds
            End Get
            Set(ByVal value As List(Of Long))
                _itemIds = value
            End Set
        End Property

        Public Property SalesItemIds() As List(Of Long)
            Get
                Return _salesItemIds
            End Get
            Set(ByVal value As List(Of Long))
                _salesItemIds = value
            End Set
        End Property

        Public Property EntityId() As Long
            Get
                Return _entityId
            End Get
            Set(ByVal value As Long)
                _entityId = value
            End Set
        End Property

        Public Property StartDate() As Date
            Get
                Return _startDate
            End Get
            Set(ByVal value As Date)
                _startDate = value
            End Set
        End Property

        Public Property EndDate() As Date
            Get
                Return _endDate
            End Get
            Set(ByVal value As Date)
                _endDate = value
            End Set
        End Property

        Public Property ContentType() As ProjectionContentType
            Get
                Return _projectionType
            End Get
            Set(ByVal value As ProjectionContentType)
                _projectionType = value
            End Set
        End Property

        Public Property AdjustmentLookup() As Dictionary(Of String, ForecastingAdjustment)
            Get
                ' Lazy creation means a reader never gets Nothing. The setter can still store
                ' Nothing, and the next read replaces it with an empty dictionary.
                If Me._adjustments Is Nothing Then
                    Me._adjustments = New Dictionary(Of String, ForecastingAdjustment)
                End If
                Return Me._adjustments
            End Get
            Set(ByVal value As Dictionary(Of String, ForecastingAdjustment))
                Me._adjustments = value
            End Set
        End Property

        ''' <summary>
        ''' Shared source of every rule offered to each new adjustment, and of the date range and
        ''' the past adjustments to reverse.
        ''' </summary>
        Private Property ParallelAdjustmentInfoPool() As ForecastingAdjustmentInfo

        Public Sub New(ByVal projectionType As ProjectionContentType, _
                       ByVal entityRules As ForecastingRuleEntityList, _
                       ByVal entityId As Long, _
                       ByVal salesItemIds As List(Of Long), _
                       ByVal itemIds As List(Of Long), _
                       ByVal parallelAdjustmentInfoPool As ForecastingAdjustmentInfo)
            Me._projectionType = projectionType
            Me._entityRules = entityRules
            Me._entityId = entityId
            Me._salesItemIds = salesItemIds
            Me._itemIds = itemIds
            Me.ParallelAdjustmentInfoPool = parallelAdjustmentInfoPool
            ' Reads the pool's dates directly, so the pool argument must not be Nothing.
            Me._startDate = parallelAdjustmentInfoPool.StartDate
            Me._endDate = parallelAdjustmentInfoPool.EndDate
        End Sub

        ''' <summary>
        ''' Creates an adjustment only when the ByRef argument is Nothing. It fills the id slot that
        ''' matches ContentType and puts -1 in the other slot; SalesSummary puts -1 in both. For
        ''' example, SalesItem with id 42 gives salesItemId 42 and itemId -1.
        ''' </summary>
        Private Sub GetAdjustment(ByRef adjustment As ForecastingAdjustment, ByVal selectedDate As Date, ByVal id As Long)
            If adjustment Is Nothing Then
                Dim salesItemId As Long = If(ContentType = ProjectionContentType.SalesItem, id, -1)
                Dim itemId As Long = If(ContentType = ProjectionContentType.InventoryItem, id, -1)
                adjustment = New ForecastingAdjustment( _
                    ContentType, EntityId, selectedDate, salesItemId, itemId, _
                    EntityRules(0).Weeks, ParallelAdjustmentInfoPool.PastAdjustmentsToReverse)
            End If
        End Sub

        ''' <summary>
        ''' For every id and every day from StartDate to EndDate inclusive, builds a fresh
        ''' adjustment and offers it every rule in the pool through its TryAdd methods. It keeps the
        ''' adjustment only if something was accepted. For example, 3 sales items over a 7-day range
        ''' give 21 candidates, and only the non-empty ones are stored.
        ''' </summary>
        Public Sub OrganiseAdjustmentInfo()

            ' SalesSummary has no per-item split, so a single -1 id stands for the whole entity.
            ' ContentType must be one of the three handled values, because the loop below needs a
            ' list.
            Dim orgUnitIds As List(Of Long) = Nothing
            Select Case ContentType
                Case ProjectionContentType.SalesSummary
                    orgUnitIds = New List(Of Long)
                    orgUnitIds.Add(-1)
                Case ProjectionContentType.SalesItem
                    orgUnitIds = SalesItemIds
                Case ProjectionContentType.InventoryItem
                    orgUnitIds = ItemIds
            End Select

            For Each id As Long In orgUnitIds
                ' The time of day in StartDate carries through each step. If EndDate is before
                ' StartDate, the inner loop does not run.
                Dim selectedDate As DateTime = StartDate
                Do While selectedDate <= EndDate
                    ' Reset to Nothing each day so GetAdjustment builds a new adjustment rather
                    ' than reusing the previous day's.
                    Dim adjustment As ForecastingAdjustment = Nothing
                    GetAdjustment(adjustment, selectedDate, id)

                    ' Each rule is offered to every adjustment; the TryAdd methods decide whether
                    ' it applies to that adjustment's id and date.
                    For Each itemSalesItemRelationship In Me.ParallelAdjustmentInfoPool.ItemSalesItemRelationships
                        adjustment.TryAddItemSalesItemRelationship(itemSalesItemRelationship)
                    Next

                    For Each comboSalesItemRelationship In Me.ParallelAdjustmentInfoPool.ComboSalesItemRelationships
                        adjustment.TryAddComboSalesItemRelationship(comboSalesItemRelationship)
                    Next

                    For Each introduceItem As ForecastingIntroduceItem In Me.ParallelAdjustmentInfoPool.IntroduceItems
                        adjustment.TryAddIntroduceItem(introduceItem)
                    Next

                    For Each introduceItemImpact As ForecastingIntroduceItemImpact In Me.ParallelAdjustmentInfoPool.IntroduceItemImpacts
                        adjustment.TryAddIntroduceItemImpact(introduceItemImpact)
                    Next

                    For Each specialEvent As ForecastingAdjustmentType In Me.ParallelAdjustmentInfoPool.SpecialEvents
                        adjustment.TryAddSpecialEvent(specialEvent)
                    Next

                    For Each scale As ForecastingAdjustmentScale In Me.ParallelAdjustmentInfoPool.ScaleAdjustments
                        adjustment.TryAddScale(scale)
                    Next

                    For Each f As ForecastingAdjustmentFixedOverride In Me.ParallelAdjustmentInfoPool.FixedOverrides
                        adjustment.TryAddFixedOverride(f)
                    Next

                    For Each c As ForecastingCache In Me.ParallelAdjustmentInfoPool.Caches
                        adjustment.TryAddCache(c)
                    Next

                    ' Adjustments that accepted nothing are dropped. A later adjustment with the
                    ' same key replaces an earlier one in the lookup.
                    If Not adjustment.IsEmpty Then
                        Me.AdjustmentLookup(adjustment.AdjustmentId.ToString) = adjustment
                    End If
                    selectedDate = DateAdd(DateInterval.Day, 1, selectedDate)
                Loop
            Next id
        End Sub

        ''' <summary>
        ''' Sums the difference each matching adjustment makes to the projection's original
        ''' forecast. It then writes the adjusted figure and the no-past-adjustment figure back onto
        ''' the projection. For SalesSummary, calculateTransaction chooses transactions over amount;
        ''' the other content types work on quantity. Returns the adjusted figure that was written.
        ''' </summary>
        Public Function CalculateAdjustedForecast(ByVal projection As SalesProjection, ByVal calculateTransaction As Boolean, _
                                                    Optional ByVal salesSummaryProjection As SalesProjection = Nothing) As Double
            ' Starts the no-past-adjustment field at the unadjusted original for the measure being
            ' calculated.
            If Me.ContentType = ProjectionContentType.SalesSummary Then
                If calculateTransaction Then
                    projection.OriginalForecastTransactionNoPastAdjustment = projection.OriginalForecastTransaction
                Else
                    projection.OriginalForecastAmountNoPastAdjustment = projection.OriginalForecastAmount
                End If
            Else
                projection.OriginalForecastQuantityNoPastAdjustment = projection.OriginalForecastQuantity
            End If

            Dim differenceAdjustedToOriginal As Double
            ' totalAdjustedToOriginal builds the adjusted figure; totalAdjustedToPast builds the
            ' no-past-adjustment figure.
            Dim differenceAdjustedToOriginalNoPastAdjustment As Double = 0F
            Dim totalAdjustedToOriginal As Double = 0F
            Dim totalAdjustedToPast As Double = 0F

            For Each adjustment As ForecastingAdjustment In Me.AdjustmentLookup.Values
                ' An adjustment applies only when it belongs to the projection's entity and its
                ' date falls between the projection's start and end dates, both inclusive.
                If projection.EntityID = adjustment.AdjustmentId.EntityId _
                AndAlso adjustment.AdjustmentId.Date >= projection.StartDate _
                AndAlso adjustment.AdjustmentId.Date <= projection.EndDate Then
                    Select Case Me.ContentType
                        Case ProjectionContentType.SalesItem
                            ' A projection with SalesItemID of zero or less is not filtered by
                            ' item, so it takes every item's adjustments for the entity and dates.
                            ' A positive id takes only its own adjustments. The inventory case
                            ' below uses the same rule with ItemID.
                            If projection.SalesItemID > 0 AndAlso Not projection.SalesItemID = adjustment.AdjustmentId.SalesItemId Then
                                Continue For
                            End If
                        Case ProjectionContentType.InventoryItem
                            If projection.ItemID > 0 AndAlso Not projection.ItemID = adjustment.AdjustmentId.ItemId Then
                                Continue For
                            End If
                    End Select

                    Dim originalForecastUnadjusted As Double = 0
                    Select Case Me.ContentType
                        Case ProjectionContentType.SalesSummary
                            ' Amount is converted to Double so that all three measures reach the
                            ' adjustment as Double.
                            originalForecastUnadjusted = If(calculateTransaction, projection.OriginalForecastTransaction, Convert.ToDouble(projection.OriginalForecastAmount))
                        Case ProjectionContentType.SalesItem
                            originalForecastUnadjusted = projection.OriginalForecastQuantity
                        Case ProjectionContentType.InventoryItem
                            originalForecastUnadjusted = projection.OriginalForecastQuantity
                    End Select

                    ' Inclusive day count of the projection. A start and end on the same day give
                    ' 1; a start on the 1st and an end on the 7th give 7. CInt rounds fractional
                    ' days.
                    Dim numberOfDaysFromStart As Integer = CInt((projection.EndDate - projection.StartDate).TotalDays) + 1

                    ' Distance from the trading date to the calendar time, rounded to the nearest
                    ' 15 minutes. For example, 97 minutes gives 97/15 = 6.47, rounded to 6, times
                    ' 15 = 90. CInt rounds halves to even, so 112.5 minutes gives 7.5, rounded to
                    ' 8, which is 120. The result must fit Int16, about 22 days of minutes, or the
                    ' conversion overflows.
                    Dim minuteOffset As Int16 = CType(CInt((projection.CalendarDateTime - projection.TradingDate).TotalMinutes / 15) * 15, Int16)

                    ' Reset before each call so the no-past-adjustment part added to
                    ' totalAdjustedToPast comes from this adjustment alone.
                    differenceAdjustedToOriginalNoPastAdjustment = 0F

                    ' The adjustment computes its change from the original forecast using the
                    ' projection's start minute and the rounded offset. salesSummaryProjection is
                    ' passed through as given and may be Nothing.
                    differenceAdjustedToOriginal = adjustment.GetDifferenceAdjustedToOriginal(projection.MinuteStart, originalForecastUnadjusted, _
                        minuteOffset, calculateTransaction, differenceAdjustedToOriginalNoPastAdjustment, salesSummaryProjection, numberOfDaysFromStart)

                    totalAdjustedToOriginal += differenceAdjustedToOriginal
                    totalAdjustedToPast += differenceAdjustedToOriginalNoPastAdjustment
                    ' Overwritten on every match, so the projection keeps the info of the last
                    ' matching adjustment in dictionary order.
                    projection.Adjustment = adjustment.CurrentAdjustmentInfo
                End If
            Next adjustment

            ' Adds the totals to the originals. The no-past-adjustment fields are set here to the
            ' original plus totalAdjustedToPast.
            Select Case Me.ContentType
                Case ProjectionContentType.SalesSummary
                    If calculateTransaction Then
                        projection.AdjustedForecastTransaction = projection.OriginalForecastTransaction + totalAdjustedToOriginal
                        projection.OriginalForecastTransactionNoPastAdjustment = projection.OriginalForecastTransaction + totalAdjustedToPast
                    Else
                        Try
                            ' A Double outside Decimal's range, or NaN, fails to convert, and the
                            ' catch sets that total to zero so the amount stays at its original. A
                            ' successful conversion also trims the total to Decimal precision.
                            totalAdjustedToOriginal = CType(totalAdjustedToOriginal, Decimal)
                        Catch ex As Exception
                            totalAdjustedToOriginal = 0
                        End Try

                        Try
                            totalAdjustedToPast = CType(totalAdjustedToPast, Decimal)
                        Catch ex As Exception
                            totalAdjustedToPast = 0
                        End Try
                        projection.AdjustedForecastAmount = projection.OriginalForecastAmount + CType(totalAdjustedToOriginal, Decimal)
                        projection.OriginalForecastAmountNoPastAdjustment = projection.OriginalForecastAmount + CType(totalAdjustedToPast, Decimal)
                    End If
                Case Else
                    projection.AdjustedForecastQuantity = projection.OriginalForecastQuantity + totalAdjustedToOriginal
                    projection.OriginalForecastQuantityNoPastAdjustment = projection.OriginalForecastQuantity + totalAdjustedToPast
            End Select

            ' Only daily and date-range covers are rounded, and only the transaction and quantity
            ' fields; amounts keep their decimals. AwayFromZero rounds 2.5 to 3 and -2.5 to -3.
            If projection.CoverType = ProjectionCoverType.Day OrElse projection.CoverType = Projections.ProjectionCoverType.DateRange Then
                'We need to round off the numbers because the original values need to be rounded.
                projection.OriginalForecastTransactionNoPastAdjustment = Math.Round(projection.OriginalForecastTransactionNoPastAdjustment, MidpointRounding.AwayFromZero)
                projection.AdjustedForecastTransaction = Math.Round(projection.AdjustedForecastTransaction, MidpointRounding.AwayFromZero)

                projection.OriginalForecastQuantityNoPastAdjustment = Math.Round(projection.OriginalForecastQuantityNoPastAdjustment, MidpointRounding.AwayFromZero)
                projection.AdjustedForecastQuantity = Math.Round(projection.AdjustedForecastQuantity, MidpointRounding.AwayFromZero)
            End If

            ' Returns the figure for the chosen measure, after any rounding above.
            Return If(Me.ContentType = ProjectionContentType.SalesSummary, If(calculateTransaction, projection.AdjustedForecastTransaction, Convert.ToDouble(projection.AdjustedForecastAmount)), projection.AdjustedForecastQuantity)
        End Function

    End Class

    ''' <summary>
    ''' Identifies an adjustment by entity, date, sales item and item, plus descriptive fields. Each
    ''' setter clears the cached Items dictionary, so the next read rebuilds it from current values.
    ''' </summary>
    <Serializable()>
    Public Class ForecastingAdjustmentId
        Inherits MxBusinessObject

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _date As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _salesItemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _itemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _name As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _displayName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _adjustmentType As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _key As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _entityName As String
        ''' <summary>
        ''' Backing store for Empty, created on first access and shared by all callers.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As ForecastingAdjustmentId
        ''' <summary>
        ''' Cache of field values by name. Nothing means stale and makes Items rebuild it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Sets only the four identity fields; the names, type and key keep their defaults of
        ''' Nothing or 0.
        ''' </summary>
        Public Sub New(ByVal entityID As Long, ByVal [date] As Date, ByVal salesItemID As Long, ByVal itemID As Long)
            _entityID = entityID
            _date = [date]
            _salesItemID = salesItemID
            _itemID = itemID
        End Sub

        Public Overridable Property EntityID As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                _entityID = value
                ' Clearing the cache here and in every other setter keeps Items in step with the
                ' fields.
                _items = Nothing
            End Set
        End Property

        Public Overridable Property [Date] As Date
            Get
                Return _date
            End Get
            Set(ByVal value As Date)
                _date = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesItemID As Long
            Get
                Return _salesItemID
            End Get
            Set(ByVal value As Long)
                _salesItemID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ItemID As Long
            Get
                Return _itemID
            End Get
            Set(ByVal value As Long)
                _itemID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property DisplayName As String
            Get
                Return _displayName
            End Get
            Set(ByVal value As String)
                _displayName = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property AdjustmentType As Integer
            Get
                Return _adjustmentType
            End Get
            Set(ByVal value As Integer)
                _adjustmentType = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Key As Long
            Get
                Return _key
            End Get
            Set(ByVal value As Long)
                _key = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property EntityName As String
            Get
                Return _entityName
            End Get
            Set(ByVal value As String)
                _entityName = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Leaves every field at its default; Empty uses this constructor and then sets sentinel
        ''' values.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal entityID As Long, ByVal [date] As Date, ByVal salesItemID As Long, ByVal itemID As Long, ByVal name As String, ByVal displayName As String, ByVal adjustmentType As Integer, ByVal key As Long, ByVal entityName As String)
            _entityID = entityID
            _date = [date]
            _salesItemID = salesItemID
            _itemID = itemID
            _name = name
            _displayName = displayName
            _adjustmentType = adjustmentType
            _key = key
            _entityName = entityName
        End Sub

        ''' <summary>
        ''' Reads one row's columns by name, using MinValue sentinels, DATETIME_NULL and Nothing
        ''' when a value is missing. It closes the reader afterwards unless told not to, so callers
        ''' reading many rows must pass False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            _date = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "Date", MxConstants.DATETIME_NULL)
            _salesItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
            _itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
            _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
            _displayName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DisplayName", Nothing)
            _adjustmentType = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "AdjustmentType", Integer.MinValue)
            _key = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "Key", Long.MinValue)
            _entityName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)

            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Reads the same columns from a dictionary. Missing strings become String.Empty here,
        ''' whereas the reader constructor gives Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            _date = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "Date", MxConstants.DATETIME_NULL)
            _salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
            _itemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
            _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
            _displayName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DisplayName", String.Empty)
            _adjustmentType = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "AdjustmentType", Integer.MinValue)
            _key = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "Key", Long.MinValue)
            _entityName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
        End Sub

        ''' <summary>
        ''' Copies through the Overridable setters, so a derived class's overrides run during the
        ''' copy.
        ''' </summary>
        Public Sub New(ByVal source As ForecastingAdjustmentId)
            MyBase.New()
            Me.EntityID = source.EntityID
            Me.Date = source.Date
            Me.SalesItemID = source.SalesItemID
            Me.ItemID = source.ItemID
            Me.Name = source.Name
            Me.DisplayName = source.DisplayName
            Me.AdjustmentType = source.AdjustmentType
            Me.Key = source.Key
            Me.EntityName = source.EntityName
        End Sub

        ''' <summary>
        ''' XmlIgnore keeps this derived cache out of XML serialization. The dictionary is built
        ''' once and reused until a setter clears it. Its keys match the names used by the reader
        ''' and dictionary constructors.
        ''' </summary>
        <XmlIgnore()>
        Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)

                    _items.Add("EntityID", _entityID)
                    _items.Add("Date", _date)
                    _items.Add("SalesItemID", _salesItemID)
                    _items.Add("ItemID", _itemID)
                    _items.Add("Name", _name)
                    _items.Add("DisplayName", _displayName)
                    _items.Add("AdjustmentType", _adjustmentType)
                    _items.Add("Key", _key)
                    _items.Add("EntityName", _entityName)
                End If

                Return _items
            End Get
        End Property
        ''' <summary>
        ''' Sentinel id with the same fallback values as the reader constructor, except that its
        ''' strings are String.Empty. The same instance is returned on every call, so changing it
        ''' changes it for all callers.
        ''' </summary>
        Public Shared ReadOnly Property Empty As ForecastingAdjustmentId
            Get
                If _empty Is Nothing Then
                    _empty = New ForecastingAdjustmentId()
                    With _empty
                        .EntityID = Long.MinValue
                        .Date = MxConstants.DATETIME_NULL
                        .SalesItemID = Long.MinValue
                        .ItemID = Long.MinValue
                        .Name = String.Empty
                        .DisplayName = String.Empty
                        .AdjustmentType = Integer.MinValue
                        .Key = Long.MinValue
                        .EntityName = String.Empty
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Lists the properties in a fixed order for the data reader built by CreateReader. Each
        ''' name must match a property exactly, because GetProperty returns Nothing for an unknown
        ''' name.
        ''' </summary>
        Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As PropertyInfoCollection = New PropertyInfoCollection

            Dim type = GetType(ForecastingAdjustmentId)

            info.Add(type.GetProperty("EntityID"))
            info.Add(type.GetProperty("Date"))
            info.Add(type.GetProperty("SalesItemID"))
            info.Add(type.GetProperty("ItemID"))
            info.Add(type.GetProperty("Name"))
            info.Add(type.GetProperty("DisplayName"))
            info.Add(type.GetProperty("AdjustmentType"))
            info.Add(type.GetProperty("Key"))
            info.Add(type.GetProperty("EntityName"))

            Return info
        End Function
        ''' <summary>
        ''' Same set as PropertyInformation; CreateReader uses it as the column description.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
    End Class
    ''' <summary>
    ''' List of adjustment ids with identity lookup, data-reader loading and export, and deep copy.
    ''' </summary>
    <Serializable()>
    Public Class ForecastingAdjustmentIdList
        Inherits List(Of ForecastingAdjustmentId)

        ''' <summary>
        ''' Matches on entity, date, sales item and item only; name, display name, type, key and
        ''' entity name are ignored. Dates must match to the tick, including time. The scan is
        ''' linear, so its cost grows with the list.
        ''' </summary>
        Public Function ContainsId(ByVal id As ForecastingAdjustmentId) As Boolean
            For Each _id In Me
                If _id.EntityID = id.EntityID AndAlso
                    _id.Date = id.Date AndAlso
                    _id.SalesItemID = id.SalesItemID AndAlso
                    _id.ItemID = id.ItemID Then
                    Return True
                End If
            Next

            Return False
        End Function
        ''' <summary>
        ''' Same identity match as the other overload, taking the four values directly.
        ''' </summary>
        Public Function ContainsId(ByVal entityId As Long, tradingDate As Date, ByVal salesItemId As Long, itemId As Long) As Boolean
            For Each id In Me
                If id.EntityID = entityId AndAlso
                    id.Date = tradingDate AndAlso
                    id.SalesItemID = salesItemId AndAlso
                    id.ItemID = itemId Then
                    Return True
                End If
            Next

            Return False
        End Function
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Builds one id per row and passes False so each row constructor leaves the reader open
        ''' for the next Read. At the end, the reader is closed only if it is still open and
        ''' closeAfterRead is True.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

            Do While reader.Read()
                MyBase.Add(New ForecastingAdjustmentId(reader, False))
            Loop
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Snapshot of the current entries, upcast to the base type. Later adds or removes on this
        ''' list do not affect the returned list, but the id objects themselves are shared.
        ''' </summary>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(ToArray())
        End Function
        ''' <summary>
        ''' Exposes the list as a data reader whose columns follow ReaderPropertyInformation.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastingAdjustmentId)
            Return New MxBusinessObjectDataReader(Of ForecastingAdjustmentId)(Me, ForecastingAdjustmentId.ReaderPropertyInformation)
        End Function
        ''' <summary>
        ''' Deep copy: each id is cloned through the copy constructor, so editing the copy's ids
        ''' leaves this list's ids unchanged.
        ''' </summary>
        Public Function Copy() As ForecastingAdjustmentIdList
            Dim output = New ForecastingAdjustmentIdList
            For Each idItem In Me
                output.Add(New ForecastingAdjustmentId(idItem))
            Next
            Return output
        End Function
    End Class
End Namespace
