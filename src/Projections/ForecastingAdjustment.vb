' Builds the forecast adjustment inputs for one entity, date, sales item or item, and content
' type, then turns them into a change against the original forecast. Callers pass scales, fixed
' overrides, special events, caches, introduce items, impacts and relationship records to the
' TryAdd methods. Each method filters a record by content type, entity and date, then files it
' under the current ForecastingAdjustmentInfo and under the info of each matching past date in
' PastAdjustmentInfoLookup. GetDifferenceAdjustedToOriginal modifies the original with the current
' info, reverses past adjustments using the past infos, then reapplies current adjustments.
' Several TryAdd filters read introduce items or relationships already stored, and TryAddCache
' skips past dates that have no entry yet, so the order of TryAdd calls changes what is kept.
Imports Brinofen.BusinessObjects.Data.Forecasting
Imports Brinofen.BusinessObjects.Projections
Imports Brinofen.BusinessObjects.Projections.Adjustments
Namespace Projections
''' <summary>
''' Holds the state for one adjustment: the key in AdjustmentId, the lazily built current info, the
''' week-spaced past dates and the per-date past infos. The TryAdd methods fill all of these, and
''' the forecast methods read them.
''' </summary>
<Serializable()>
Public Class ForecastingAdjustment
    Inherits MxBusinessObject

#Region " Properties "


    ''' <summary>
    ''' PastDates reads this once when it builds its cached list, so later changes only affect the
    ''' divisors in ReversePastAdjustments; zero or less gives no past dates.
    ''' </summary>
    Private _previousWeeks As Integer
    Public Property PreviousWeeks() As Integer
        Get
            Return _previousWeeks
        End Get
        Set(ByVal value As Integer)
            _previousWeeks = value
        End Set
    End Property

    ''' <summary>
    ''' Only compared with zero in ReversePastAdjustments, where zero plus no ended limited time
    ''' offers skips reversal entirely; it is also passed to every info this class creates.
    ''' </summary>
    Private _pastAdjustmentsToReverse As Long
    Public Property PastAdjustmentsToReverse() As Long
        Get
            Return _pastAdjustmentsToReverse
        End Get
        Set(ByVal value As Long)
            _pastAdjustmentsToReverse = value
        End Set
    End Property

    ''' <summary>
    ''' Its entity, date and ids drive every TryAdd filter and seed the current info and each past
    ''' info.
    ''' </summary>
    Private _adjustmentId As ForecastingIdType
    Public Property AdjustmentId() As ForecastingIdType
        Get
            Return _adjustmentId
        End Get
        Set(ByVal value As ForecastingIdType)
            _adjustmentId = value
        End Set
    End Property

    Private _currentAdjustmentInfo As ForecastingAdjustmentInfo
    Public Property CurrentAdjustmentInfo() As ForecastingAdjustmentInfo
        Get
            ' Built on first read from AdjustmentId and PastAdjustmentsToReverse, so later changes
            ' to either do not reach an info already created; assigning Nothing makes the next
            ' read build a fresh one.
            If _currentAdjustmentInfo Is Nothing Then
                _currentAdjustmentInfo = New ForecastingAdjustmentInfo(AdjustmentId.ContentType, AdjustmentId.EntityId, AdjustmentId.[Date], AdjustmentId.SalesItemId, AdjustmentId.ItemId, PastAdjustmentsToReverse)
            End If
            Return _currentAdjustmentInfo
        End Get
        Set(ByVal value As ForecastingAdjustmentInfo)
            _currentAdjustmentInfo = value
        End Set
    End Property

    Private _pastDates As List(Of DateTime)
    Public ReadOnly Property PastDates() As List(Of DateTime)
        Get
            If _pastDates Is Nothing Then
                _pastDates = New List(Of DateTime)
                ' Start one week before the adjustment date and keep stepping back a week until
                ' the date is before today, so today and later are never used. With the adjustment
                ' date 10 days ahead, the steps go to 3 days ahead and then 4 days ago.
                Dim datePast As DateTime = CurrentAdjustmentInfo.[Date].AddDays(-7)
                While datePast >= DateTime.Now.Date
                    datePast = datePast.AddDays(-7)
                End While
                ' Dates run newest first, each 7 days before the previous one; with PreviousWeeks
                ' 3 and the example above they are 4, 11 and 18 days ago. The list is built once,
                ' relative to the clock at first access.
                For i As Integer = 0 To PreviousWeeks - 1
                    _pastDates.Add(datePast.AddDays(-7 * i))
                Next
            End If
            Return _pastDates
        End Get
    End Property

    Private _pastAdjustmentInfoLookup As Dictionary(Of DateTime, ForecastingAdjustmentInfo)
    Public Property PastAdjustmentInfoLookup() As Dictionary(Of DateTime, ForecastingAdjustmentInfo)
        Get
            ' Keys come only from PastDates, through AddPastDateToLookUpIfNotExist, so a past date
            ' has an entry only after some TryAdd matched it.
            If _pastAdjustmentInfoLookup Is Nothing Then
                _pastAdjustmentInfoLookup = New Dictionary(Of DateTime, ForecastingAdjustmentInfo)
            End If
            Return _pastAdjustmentInfoLookup
        End Get
        Set(ByVal value As Dictionary(Of DateTime, ForecastingAdjustmentInfo))
            _pastAdjustmentInfoLookup = value
        End Set
    End Property

#End Region

#Region " Methods "

#Region " Constructor "

    ''' <summary>
    ''' Only the backing fields are set. The current info, past dates and lookup are built on first
    ''' use and then kept, so the values in place at the first TryAdd call are the ones those
    ''' objects hold.
    ''' </summary>
    Public Sub New(ByVal contentType As ProjectionContentType, ByVal entityId As Long, ByVal selectedDate As DateTime, ByVal salesItemId As Long, ByVal itemId As Long, ByVal prevWeeks As Integer, ByVal pastAdjustmentsToReverse As Long)
        _adjustmentId = New ForecastingIdType(entityId, selectedDate, salesItemId, itemId, contentType)
        _previousWeeks = prevWeeks
        _pastAdjustmentsToReverse = pastAdjustmentsToReverse
    End Sub

#End Region

#Region " IsEmpty "
    Public Function IsEmpty() As Boolean
        ' The relationship adds create an entry for every past date, so after one of them this is
        ' false whenever PastDates is non-empty, even if no other data arrived.
        Return (CurrentAdjustmentInfo Is Nothing OrElse CurrentAdjustmentInfo.IsEmpty()) AndAlso PastAdjustmentInfoLookup.Count = 0
    End Function
#End Region

#Region "Add Scale, Fixed Override, Special Event, Cache, Introduce Item, Introduce Item Impact, ItemSalesItemRelationship, ComboSalesItemRelationship"

    ''' <summary>
    ''' A scale covers every trading date from StartTradingDate to EndTradingDate inclusive for the
    ''' same entity. The current date and each past date are tested separately, so one scale can be
    ''' stored in several infos.
    ''' </summary>
    Public Function TryAddScale(ByVal scale As ForecastingAdjustmentScale) As Boolean
        If AdjustmentId.[Date] >= scale.StartTradingDate AndAlso AdjustmentId.[Date] <= scale.EndTradingDate AndAlso AdjustmentId.EntityId = scale.EntityID Then
            CurrentAdjustmentInfo.ScaleAdjustments.Add(scale)
        End If
        For Each datePast As DateTime In PastDates
            If datePast >= scale.StartTradingDate AndAlso datePast <= scale.EndTradingDate AndAlso AdjustmentId.EntityId = scale.EntityID Then
                ' Creates the past info on first match so the indexing on the next line always
                ' finds the key.
                AddPastDateToLookUpIfNotExist(datePast)
                PastAdjustmentInfoLookup(datePast).ScaleAdjustments.Add(scale)
            End If
        Next
    End Function

    Public Function TryAddFixedOverride(ByVal fixedOverride As ForecastingAdjustmentFixedOverride) As Boolean
        ' Fixed overrides need an exact date match, time of day included.
        If AdjustmentId.[Date] = fixedOverride.[Date] AndAlso AdjustmentId.EntityId = fixedOverride.EntityID Then
            CurrentAdjustmentInfo.FixedOverrides.Add(fixedOverride)
        End If
        For Each datePast As DateTime In PastDates
            If datePast = fixedOverride.[Date] AndAlso AdjustmentId.EntityId = fixedOverride.EntityID Then
                AddPastDateToLookUpIfNotExist(datePast)
                PastAdjustmentInfoLookup(datePast).FixedOverrides.Add(fixedOverride)
            End If
        Next
    End Function

    Public Function TryAddSpecialEvent(ByVal specialEvent As ForecastingAdjustmentType) As Boolean
        ' Only the special event's date drops its time of day; the adjustment date and past dates
        ' are compared as stored.
        If AdjustmentId.[Date] = specialEvent.ApplyToDate.Date AndAlso AdjustmentId.EntityId = specialEvent.EntityID Then
            CurrentAdjustmentInfo.SpecialEvents.Add(specialEvent)
        End If
        For Each datePast As DateTime In PastDates
            If datePast = specialEvent.ApplyToDate.Date AndAlso AdjustmentId.EntityId = specialEvent.EntityID Then
                AddPastDateToLookUpIfNotExist(datePast)
                PastAdjustmentInfoLookup(datePast).SpecialEvents.Add(specialEvent)
            End If
        Next
    End Function

    ''' <summary>
    ''' Relevance is judged against the introduce items and relationships already in the current
    ''' info, so records added later do not let an earlier rejected cache back in.
    ''' </summary>
    Public Function TryAddCache(ByVal cache As ForecastingCache) As Boolean
        ' Content types other than SalesItem and InventoryItem, such as SalesSummary, skip this
        ' filter and take every cache of the entity.
        Select Case AdjustmentId.ContentType
            Case ProjectionContentType.SalesItem
                If cache.ItemID > 0 Then
                    ' The given cache is not needed for Sales Item level because it is at the Item level forecasting
                    Return False
                ElseIf cache.SalesItemID > 0 AndAlso AdjustmentId.SalesItemId <> cache.SalesItemID _
                            AndAlso Not CurrentAdjustmentInfo.HasComboSalesItemRelationship(cache.SalesItemID, AdjustmentId.SalesItemId) _
                            AndAlso Not CurrentAdjustmentInfo.IntroduceItems.Exists(Function(x) x.CopySalesItemID = cache.SalesItemID) Then
                    ' The given cache is not needed for Sales Item level because sales item forecast calculations do not compare
                    ' to other sales items in the same sales summary
                    Return False
                End If
            ' For item level, a sales item cache is kept only when the item relates to that sales
            ' item or an introduce item copies from it; an item cache must be for this very item.
            Case ProjectionContentType.InventoryItem
                If cache.SalesItemID > 0 AndAlso Not CurrentAdjustmentInfo.HasItemSalesItemRelationship(cache.SalesItemID, AdjustmentId.ItemId) _
                            AndAlso Not CurrentAdjustmentInfo.IntroduceItems.Exists(Function(x) x.CopySalesItemID = cache.SalesItemID) Then
                    ' The given cache is not needed for Item level because it is not related to the item
                    Return False
                ElseIf cache.ItemID > 0 AndAlso AdjustmentId.ItemId <> cache.ItemID Then
                    Return False
                End If
        End Select

        If AdjustmentId.EntityId = cache.EntityID Then
            ' A cache dated on the adjustment date is taken directly. Any other date must fall
            ' inside the span from the earliest copy start to the latest copy end of introduce
            ' items that copy from a sales item.
            If AdjustmentId.[Date] <> cache.[Date] Then
                ' The given cache is for a different date, so check if it pertains to a limited time offer ended
                Dim introducedItems = From x In CurrentAdjustmentInfo.IntroduceItems
                                      Where x.CopySalesItemID > 0
                                      Select x.CopyDateStart
                                      Order By CopyDateStart
                ' With no copying introduce items, FirstOrDefault yields DateTime.MinValue, so
                ' this start test never rejects but the end test below rejects every other-dated
                ' cache. With copy windows from 10 to 3 days ago, a cache from 5 days ago passes
                ' and one from 12 days ago is skipped. Gaps between separate windows still pass.
                If cache.[Date] < introducedItems.FirstOrDefault Then
                    ' The cache date is before any sales items are introduced to copy start from,
                    ' so it is not relevant to the current adjustment
                    GoTo CheckPastDates
                End If
                introducedItems = From x In CurrentAdjustmentInfo.IntroduceItems
                                  Where x.CopySalesItemID > 0
                                  Select x.CopyDateEnd
                                  Order By CopyDateEnd Descending
                If cache.[Date] > introducedItems.FirstOrDefault Then
                    ' The cache date is after the copy dates for the sales items introduced,
                    ' so it is not relevant to the current adjustment
                    GoTo CheckPastDates
                End If
            End If
            CurrentAdjustmentInfo.Caches.Add(cache)
        End If
' Reached both after the current-date handling and by the jumps above, so past dates are processed
' whatever happened to the current info.
CheckPastDates:
        For Each datePast As DateTime In PastDates
            If AdjustmentId.EntityId = cache.EntityID Then
                ' A cache dated exactly on this past date is always taken and creates the entry if
                ' needed.
                If datePast <> cache.[Date] Then
                    ' This cache is PST so it might be used in place of a Final Percentage for an item sales item relationship
                    If Not PastAdjustmentInfoLookup.Keys.Contains(datePast) Then
                        ' An other-dated cache joins only a past date that already has an info,
                        ' such as one made by a relationship or introduce item add, so adding
                        ' caches before those leaves these dates out.
                        Continue For
                    End If
                    ' The window here uses that past date's own introduce items, not the current
                    ' ones.
                    Dim introducedItems = From x In PastAdjustmentInfoLookup(datePast).IntroduceItems
                                          Where x.CopySalesItemID > 0
                                          Select x.CopyDateStart
                                          Order By CopyDateStart
                    If cache.[Date] < introducedItems.FirstOrDefault Then
                        ' The cache date is before any sales items are introduced to copy start from,
                        ' so it is not relevant to the current adjustment
                        Continue For
                    End If
                    introducedItems = From x In PastAdjustmentInfoLookup(datePast).IntroduceItems
                                      Where x.CopySalesItemID > 0
                                      Select x.CopyDateEnd
                                      Order By CopyDateEnd Descending
                    If cache.[Date] > introducedItems.FirstOrDefault Then
                        ' The cache date is after the copy dates for the sales items introduced,
                        ' so it is not relevant to the current adjustment
                        Continue For
                    End If
                End If
                AddPastDateToLookUpIfNotExist(datePast)
                PastAdjustmentInfoLookup(datePast).Caches.Add(cache)
            End If
        Next
    End Function

    Public Function TryAddIntroduceItem(ByVal introItem As ForecastingIntroduceItem) As Boolean
        ' Ended limited time offers for the entity are recorded before the relevance filter below,
        ' so unrelated ones are kept too. Because their end is before the current date, the range
        ' test further down never adds them to the current IntroduceItems. Past dates inside their
        ' range get them in both lists.
        If introItem.LimitedTimeOffer AndAlso introItem.IntroduceDateEnd < CurrentAdjustmentInfo.[Date] AndAlso AdjustmentId.EntityId = introItem.EntityID Then
            CurrentAdjustmentInfo.EndedLimitTimeOfferItems.Add(introItem)
            For Each datePast As DateTime In PastDates
                If datePast >= introItem.IntroduceDateStart AndAlso datePast <= introItem.IntroduceDateEnd AndAlso AdjustmentId.EntityId = introItem.EntityID Then
                    AddPastDateToLookUpIfNotExist(datePast)
                    PastAdjustmentInfoLookup(datePast).EndedLimitTimeOfferItems.Add(introItem)
                End If
            Next
        End If

        Select Case AdjustmentId.ContentType
            Case ProjectionContentType.SalesItem
                ' For sales item level, an introduce item is kept only for the same sales item or
                ' one that has a combo relationship with it in the current info.
                If AdjustmentId.SalesItemId <> introItem.SalesItemID _
                            AndAlso Not CurrentAdjustmentInfo.HasComboSalesItemRelationship(introItem.SalesItemID, AdjustmentId.SalesItemId) Then
                    ' The given introduce item is not needed for Sales Item level because it is not the current sales item or
                    ' copying from the current sales item or its combo sales items
                    Return False
                End If
            Case ProjectionContentType.InventoryItem
                ' For item level, the item must relate to the introduce item's sales item through
                ' a relationship already added; SalesSummary takes every introduce item of the
                ' entity.
                If Not CurrentAdjustmentInfo.HasItemSalesItemRelationship(introItem.SalesItemID, AdjustmentId.ItemId) Then
                    ' The given introduce item is not needed for Item level because it is not related to the item
                    Return False
                End If
        End Select

        ' The introduce range is inclusive at both ends, tested separately for the current date
        ' and each past date.
        If AdjustmentId.[Date] >= introItem.IntroduceDateStart AndAlso AdjustmentId.[Date] <= introItem.IntroduceDateEnd AndAlso AdjustmentId.EntityId = introItem.EntityID Then
            CurrentAdjustmentInfo.IntroduceItems.Add(introItem)
        End If
        For Each datePast As DateTime In PastDates
            If datePast >= introItem.IntroduceDateStart AndAlso datePast <= introItem.IntroduceDateEnd AndAlso AdjustmentId.EntityId = introItem.EntityID Then
                AddPastDateToLookUpIfNotExist(datePast)
                PastAdjustmentInfoLookup(datePast).IntroduceItems.Add(introItem)
            End If
        Next
    End Function

    Public Function TryAddIntroduceItemImpact(ByVal introItemImpact As ForecastingIntroduceItemImpact) As Boolean
        Select Case AdjustmentId.ContentType
            Case ProjectionContentType.SalesItem
                ' Uses the same relevance rules as TryAddIntroduceItem, but with no limited time
                ' offer handling; the range DateStart to DateEnd is inclusive.
                If AdjustmentId.SalesItemId <> introItemImpact.SalesItemID _
                            AndAlso Not CurrentAdjustmentInfo.HasComboSalesItemRelationship(introItemImpact.SalesItemID, AdjustmentId.SalesItemId) Then
                    ' The given introduce item is not needed for Sales Item level because it is not the current sales item or
                    ' copying from the current sales item or its combo sales items
                    Return False
                End If
            Case ProjectionContentType.InventoryItem
                If Not CurrentAdjustmentInfo.HasItemSalesItemRelationship(introItemImpact.SalesItemID, AdjustmentId.ItemId) Then
                    ' The given introduce item is not needed for Item level because it is not related to the item
                    Return False
                End If
        End Select

        If AdjustmentId.[Date] >= introItemImpact.DateStart AndAlso AdjustmentId.[Date] <= introItemImpact.DateEnd AndAlso AdjustmentId.EntityId = introItemImpact.EntityID Then
            CurrentAdjustmentInfo.IntroduceItemImpacts.Add(introItemImpact)
        End If
        For Each datePast As DateTime In PastDates
            If datePast >= introItemImpact.DateStart AndAlso datePast <= introItemImpact.DateEnd AndAlso AdjustmentId.EntityId = introItemImpact.EntityID Then
                AddPastDateToLookUpIfNotExist(datePast)
                PastAdjustmentInfoLookup(datePast).IntroduceItemImpacts.Add(introItemImpact)
            End If
        Next
    End Function

    Public Function TryAddItemSalesItemRelationship(ByVal itemSalesItemRel As ItemSalesItemRelationship) As Boolean
        Select Case AdjustmentId.ContentType
            ' Sales item level never stores these relationships, and item level keeps only those
            ' for its own item.
            Case ProjectionContentType.SalesItem
                ' The Item to SalesItem relationship may be needed for Sales Item level but since current information does not 
                ' cache this anyway, there is no need to add this to the adjustment info objects for Sales Item level
                Return False
            Case ProjectionContentType.InventoryItem
                If itemSalesItemRel.ItemID <> AdjustmentId.ItemId Then
                    ' The given adjustment info needed for Item level is not related to this item
                    Return False
                End If
        End Select

        ' No entity or date test applies, and SalesSummary takes every relationship.
        CurrentAdjustmentInfo.ItemSalesItemRelationships.Add(itemSalesItemRel)
        ' Every past date gets an entry here. This raises the key count used in
        ' ReversePastAdjustments and lets other-dated caches match past dates in TryAddCache.
        For Each datePast As DateTime In PastDates
            AddPastDateToLookUpIfNotExist(datePast)
            PastAdjustmentInfoLookup(datePast).ItemSalesItemRelationships.Add(itemSalesItemRel)
        Next
    End Function

    Public Function TryAddComboSalesItemRelationship(ByVal comboSalesItemRel As ComboSalesItemRelationship) As Boolean
        Select Case AdjustmentId.ContentType
            ' Only sales item level keeps combo relationships, and only those whose SalesItemID is
            ' this sales item.
            Case ProjectionContentType.SalesSummary, ProjectionContentType.InventoryItem
                ' The ComboSalesItem relationships are not needed for Sales Item adjustments
                Return False
            Case ProjectionContentType.SalesItem
                If comboSalesItemRel.SalesItemID <> AdjustmentId.SalesItemId Then
                    ' This combo sales item relationship is not valid for the current fixed overrides info for this sales item
                    Return False
                End If
        End Select

        CurrentAdjustmentInfo.ComboSalesItemRelationships.Add(comboSalesItemRel)
        ' As with item relationships, every past date gets an entry.
        For Each datePast As DateTime In PastDates
            AddPastDateToLookUpIfNotExist(datePast)
            PastAdjustmentInfoLookup(datePast).ComboSalesItemRelationships.Add(comboSalesItemRel)
        Next
    End Function

#End Region

    Public Function GetDifferenceAdjustedToOriginal(ByVal periodMinuteStart As Short, ByVal originalForecastForDateRangeOr15Min As Double, ByVal offsetCalendarDateTimeTradingDate As Short, ByVal calculateTransaction As Boolean, ByRef differenceReveseredAdjustmentForecastToOrig As Double, Optional ByVal salesSummaryProjection As SalesProjection = Nothing, Optional ByVal numDays As Integer = 1) As Double
        Dim originalForecastForBreakDownFromCache As Double = 0
        ' A negative period start with several days means a multi-day total, so the original is
        ' taken from the cache rather than from the passed value.
        If periodMinuteStart < 0 AndAlso numDays > 1 Then
            If AdjustmentId.ContentType = ProjectionContentType.SalesSummary Then
                originalForecastForBreakDownFromCache = CurrentAdjustmentInfo.GetOriginalForecastFromCache(-1, -1, False, calculateTransaction)
            Else
                ' In this branch salesSummaryProjection must be supplied, since its
                ' OriginalForecastAmount is read.
                originalForecastForBreakDownFromCache = CurrentAdjustmentInfo.GetItemRelativeOriginalForecastFromCache(AdjustmentId.SalesItemId, AdjustmentId.ItemId, originalForecastForDateRangeOr15Min, salesSummaryProjection.OriginalForecastAmount, numDays)
            End If
        Else
            originalForecastForBreakDownFromCache = originalForecastForDateRangeOr15Min
        End If
        Dim currentAdjustedForecast As Double = CurrentAdjustmentInfo.ModifyOriginalForecast(AdjustmentId.SalesItemId, AdjustmentId.ItemId, AdjustmentId.ContentType = ProjectionContentType.SalesSummary, calculateTransaction, originalForecastForBreakDownFromCache, periodMinuteStart)
        ' Reversal starts from the modified forecast, not from the raw original.
        Dim forecastValueWithoutPastAdjustments As Double = ReversePastAdjustments(periodMinuteStart, currentAdjustedForecast, offsetCalendarDateTimeTradingDate, calculateTransaction)
        ' The ByRef output is the reversed forecast minus the original; with original 100 and
        ' reversed 90 it is -10.
        differenceReveseredAdjustmentForecastToOrig = forecastValueWithoutPastAdjustments - originalForecastForBreakDownFromCache
        Dim adjustedForecast As Double = ApplyCurrentAdjustments(periodMinuteStart, currentAdjustedForecast, forecastValueWithoutPastAdjustments, offsetCalendarDateTimeTradingDate, calculateTransaction)
        ' With original 100 and a reapplied forecast of 120, the result is 20.
        Return adjustedForecast - originalForecastForBreakDownFromCache
    End Function

    Private Function ReversePastAdjustments(ByVal periodMinuteStart As Short, ByVal currentOriginalForecast As Double, ByVal offsetCalendarDateTimeTradingDate As Short, ByVal calculateTransaction As Boolean) As Double
        ' A forecast of zero or less reverses to zero rather than to a negative value.
        If currentOriginalForecast <= 0 Then
            Return 0
        ElseIf PastAdjustmentsToReverse = 0 AndAlso CurrentAdjustmentInfo.EndedLimitTimeOfferItems.Count = 0 Then
            Return currentOriginalForecast
        End If

        Dim sumPastAdjustedActualsInPeriod As Double = 0
        ' Each of the PreviousWeeks past dates that has no info counts as one unadjusted week.
        ' With PreviousWeeks 4 and 2 entries, the sum starts at 2.
        Dim sumPastAdjustedPercentagesOfPeriod As Double = PreviousWeeks - PastAdjustmentInfoLookup.Keys.Count
        ' get all the past adjustments info

        For Each adjKey As DateTime In PastAdjustmentInfoLookup.Keys
            Dim adjInfo As ForecastingAdjustmentInfo = PastAdjustmentInfoLookup(adjKey)

            ' A past info with no total actual in its cache also counts as one unadjusted week.
            If adjInfo.GetActualFromCache(-1, -1, False, False) <= 0 Then
                sumPastAdjustedPercentagesOfPeriod += 1
                Continue For
            End If

            ' The offset is added in minutes to the trading date key to find the calendar time for
            ' the percentage lookup.
            Dim dateTimeLookup As DateTime = adjKey.AddMinutes(offsetCalendarDateTimeTradingDate)
            Dim finalPercentageDecimal As Double = adjInfo.CalculateFinalPercentage(periodMinuteStart, dateTimeLookup, calculateTransaction, True)
            Dim actualSumItemOrITemSI As Double = 0
            If periodMinuteStart < 0 Then
                actualSumItemOrITemSI = adjInfo.GetActualFromCache(AdjustmentId.SalesItemId, AdjustmentId.ItemId, False, calculateTransaction)
                If actualSumItemOrITemSI <= 0 Then
                    actualSumItemOrITemSI = currentOriginalForecast
                End If
                ' Each past week removes its share of the actual scaled by the adjustment. For
                ' example, PreviousWeeks 4, an actual of 200 and a final percentage of 1.25 give
                ' 50 × 0.2 = 10, so a forecast of 100 reverses to 90.
                sumPastAdjustedActualsInPeriod += (actualSumItemOrITemSI / PreviousWeeks) * (1 - (1 / finalPercentageDecimal))
            Else
                ' For a time period the final percentages are summed alongside the unadjusted
                ' weeks counted above.
                sumPastAdjustedPercentagesOfPeriod += finalPercentageDecimal
            End If
        Next
        If periodMinuteStart < 0 Then ' found total filter (i.e. item or salesitem)
            Return currentOriginalForecast - sumPastAdjustedActualsInPeriod
        ElseIf sumPastAdjustedPercentagesOfPeriod = 0 Then
            Return currentOriginalForecast
        Else
            ' The forecast is divided by the average percentage. With PreviousWeeks 4 and a sum of
            ' 5 (two plain weeks plus 1.5 and 1.5), 100 becomes 80; a sum of 4 leaves it
            ' unchanged.
            Return currentOriginalForecast * PreviousWeeks / sumPastAdjustedPercentagesOfPeriod
        End If
    End Function

    Public Function ApplyCurrentAdjustments(ByVal periodMinuteStart As Short, ByVal currentOriginalForecast As Double, ByVal forecastValueWithoutPastAdjustments As Double, ByVal offsetCalendarDateTimeTradingDate As Short, ByVal calculateTransaction As Boolean) As Double
        Dim dateCurrentAdjustment As DateTime = CurrentAdjustmentInfo.[Date]
        ' The same minute offset as in reversal maps the current trading date to its calendar
        ' time.
        Dim dateTimeLookup As DateTime = dateCurrentAdjustment.AddMinutes(offsetCalendarDateTimeTradingDate)
        Dim actualToOrigRatioForEntireSalesSummary As Double = 0
        If calculateTransaction Then
            Dim actualAmount As Double = CurrentAdjustmentInfo.GetOriginalForecastFromCache(AdjustmentId.SalesItemId, AdjustmentId.ItemId, True, False)
            Dim transactionCount As Double = CurrentAdjustmentInfo.GetOriginalForecastFromCache(AdjustmentId.SalesItemId, AdjustmentId.ItemId, False, True)
            ' This value is actualAmount divided by transactionCount, so 500 over 50 gives 10. A
            ' count of zero or Double.MinValue gives 0 instead.
            actualToOrigRatioForEntireSalesSummary = If((transactionCount <> 0 AndAlso transactionCount <> Double.MinValue), actualAmount / transactionCount, 0)
        End If
        Return CurrentAdjustmentInfo.ApplyCurrentAdjustments(periodMinuteStart, dateTimeLookup, currentOriginalForecast, forecastValueWithoutPastAdjustments, calculateTransaction, actualToOrigRatioForEntireSalesSummary)
    End Function

    Private Sub AddPastDateToLookUpIfNotExist(ByVal pastDate As DateTime)
        If Not PastAdjustmentInfoLookup.ContainsKey(pastDate) Then
            ' A past info copies the adjustment's content type, entity, ids and
            ' PastAdjustmentsToReverse, but carries the past date.
            PastAdjustmentInfoLookup.Add(pastDate, New ForecastingAdjustmentInfo(AdjustmentId.ContentType, AdjustmentId.EntityId, pastDate, AdjustmentId.SalesItemId, AdjustmentId.ItemId, PastAdjustmentsToReverse))
        End If
    End Sub

#End Region

End Class
End Namespace
