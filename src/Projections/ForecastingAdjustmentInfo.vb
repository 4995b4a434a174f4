Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Linq
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Serialization
Imports Brinofen.BusinessObjects.Projections
Imports RENVATEC.Utilities

Namespace Projections

    <Serializable()> _
Public Class ForecastingAdjustmentInfo
        Inherits EntityBase

        ''' <summary>
        ''' Pool is the only value the calculations test. For a pool, every scale getter returns
        ''' Nothing, and GetFixedScale and GetOverrideScale return 0, so CalculateFinalPercentage
        ''' gives 1.0. Any other value is calculated as a single selection, including the default 0
        ''' left by the parameterless and data constructors.
        ''' </summary>
        Public Enum AdjustmentInfoType
            [Single] = 1  'selected date or item or sales item
            Pool = 2 'range of dates or items or saleItems selected from a forecast pool
        End Enum

        ''' <summary>
        ''' These are bit positions, not flag values. Percentage is 1, Fixed 2, Override 4,
        ''' SpecialEvent 8 and PromotionItem 16. For example, PastAdjustmentsToReverse = 5 selects
        ''' Percentage and Override.
        ''' </summary>
        Public Enum PastAdjustmentsToReverseBitNumber
            Percentage = 0
            Fixed = 1
            [Override] = 2
            SpecialEvent = 3
            PromotionItem = 4
        End Enum

        ''' <summary>
        ''' Set by SelectionType and by the two selection constructors. The parameterless, copy and
        ''' data constructors leave it at 0.
        ''' </summary>
        Private _adjustmentInfoType As AdjustmentInfoType
        ''' <summary>
        ''' Chooses how the item-scale functions weight an introduced item: by its share of the
        ''' summary, by a combo ratio or by an inventory ratio. It also decides whether a missing
        ''' summary forecast lets the raw override or fixed amount be used.
        ''' </summary>
        Private _contentType As ProjectionContentType
        Private _itemIds As List(Of Long)
        Private _salesItemIds As List(Of Long)
        ''' <summary>
        ''' Dated percentage adjustments read by GetScales. Each one carries a full-day Scale and
        ''' two partial scales for the days on which it starts or ends.
        ''' </summary>
        Private _scaleAdjustments As ForecastingAdjustmentScaleList
        ''' <summary>
        ''' Special events read by GetSpecialEventScales. Each one has a whole-day scale and a list
        ''' of periods keyed by MinuteStart.
        ''' </summary>
        Private _specialEvents As ForecastingAdjustmentTypeList
        ''' <summary>
        ''' Serves two roles. Scale holds the item's percentage contribution, and an entry with
        ''' CopySalesItemID above 0 also acts as a mirror whose source actuals
        ''' ModifyOriginalForecast uses in place of, or on top of, the cached forecast.
        ''' </summary>
        Private _introduceItems As ForecastingIntroduceItemList
        ''' <summary>
        ''' Matched on SalesItemID only. An entry whose IntroduceDateEnd is before Date zeroes that
        ''' sales item's original forecast, and when reversing, any entry resets a matching limited
        ''' time offer introduced item's Scale to 1.0.
        ''' </summary>
        Private _endedLtoIntroItems As ForecastingIntroduceItemList
        ''' <summary>
        ''' Item impacts are weighted the same way as introduced items, but they are never used as
        ''' mirrors.
        ''' </summary>
        Private _introduceItemImpacts As ForecastingIntroduceItemImpactList
        ''' <summary>
        ''' Entry 0 supplies AmountFixed, AmountOverride, PeriodScaleFixed and the fixed time
        ''' window. The Apply methods index it directly once HasFixed or HasOverride has returned
        ''' True.
        ''' </summary>
        Private _fixedOverrides As ForecastingAdjustmentFixedOverrideList
        ''' <summary>
        ''' Rows keyed by Date, SalesItemID, ItemID and Interval, plus MirrorDate and
        ''' MirrorSalesItemID for interval mirror rows. Every lookup is a linear scan over this
        ''' list.
        ''' </summary>
        Private _caches As ForecastingCacheList
        ''' <summary>
        ''' Pairs of sales item and inventory item. InventoryQty is the ratio that converts a change
        ''' in the sales item into a change in the item.
        ''' </summary>
        Private _itemSalesItemRelationships As ItemSalesItemRelationshipList
        ''' <summary>
        ''' Pairs of combo and sales item. SalesUnitQty is the ratio that converts a change in the
        ''' combo into a change in the contained sales item.
        ''' </summary>
        Private _comboSalesItemRelationships As ComboSalesItemRelationshipList

        Public Property SelectionType() As AdjustmentInfoType
            Get
                Return Me._adjustmentInfoType
            End Get
            Set(ByVal value As AdjustmentInfoType)
                Me._adjustmentInfoType = value
            End Set
        End Property

        Public Property ContentType() As ProjectionContentType
            Get
                Return Me._contentType
            End Get
            Set(ByVal value As ProjectionContentType)
                Me._contentType = value
            End Set
        End Property

        Public Property ItemIds() As List(Of Long)
            Get
                Return Me._itemIds
            End Get
            Set(ByVal value As List(Of Long))
                Me._itemIds = value
            End Set
        End Property

        Public Property SalesItemIds() As List(Of Long)
            Get
                Return Me._salesItemIds
            End Get
            Set(ByVal value As List(Of Long))
                Me._salesItemIds = value
            End Set
        End Property

        ''' <summary>
        ''' Each lazy getter from here down creates and stores an empty list on first read, so loops
        ''' and the Has methods see an empty list instead of Nothing. A setter can still store
        ''' Nothing, and the next read then replaces it with a new empty list.
        ''' </summary>
        Public Property ScaleAdjustments() As ForecastingAdjustmentScaleList
            Get
                If Me._scaleAdjustments Is Nothing Then
                    Me._scaleAdjustments = New ForecastingAdjustmentScaleList()
                End If
                Return Me._scaleAdjustments
            End Get
            Set(ByVal value As ForecastingAdjustmentScaleList)
                Me._scaleAdjustments = value
            End Set
        End Property

        Public Property SpecialEvents() As ForecastingAdjustmentTypeList
            Get
                If Me._specialEvents Is Nothing Then
                    Me._specialEvents = New ForecastingAdjustmentTypeList()
                End If
                Return Me._specialEvents
            End Get
            Set(ByVal value As ForecastingAdjustmentTypeList)
                Me._specialEvents = value
            End Set
        End Property

        Public Property IntroduceItems() As ForecastingIntroduceItemList
            Get
                If Me._introduceItems Is Nothing Then
                    Me._introduceItems = New ForecastingIntroduceItemList()
                End If
                Return Me._introduceItems
            End Get
            Set(ByVal value As ForecastingIntroduceItemList)
                Me._introduceItems = value
            End Set
        End Property

        ''' <summary>
        ''' Uses the introduced-item list type, but only SalesItemID and IntroduceDateEnd are read
        ''' from its entries here. The single-date constructor does not create it, so it appears on
        ''' first read.
        ''' </summary>
        Public Property EndedLimitTimeOfferItems() As ForecastingIntroduceItemList
            Get
                If Me._endedLtoIntroItems Is Nothing Then
                    Me._endedLtoIntroItems = New ForecastingIntroduceItemList()
                End If
                Return Me._endedLtoIntroItems
            End Get
            Set(ByVal value As ForecastingIntroduceItemList)
                Me._endedLtoIntroItems = value
            End Set
        End Property

        Public Property IntroduceItemImpacts() As ForecastingIntroduceItemImpactList
            Get
                If Me._introduceItemImpacts Is Nothing Then
                    Me._introduceItemImpacts = New ForecastingIntroduceItemImpactList()
                End If
                Return Me._introduceItemImpacts
            End Get
            Set(ByVal value As ForecastingIntroduceItemImpactList)
                Me._introduceItemImpacts = value
            End Set
        End Property

        Public Property FixedOverrides() As ForecastingAdjustmentFixedOverrideList
            Get
                If Me._fixedOverrides Is Nothing Then
                    Me._fixedOverrides = New ForecastingAdjustmentFixedOverrideList()
                End If
                Return Me._fixedOverrides
            End Get
            Set(ByVal value As ForecastingAdjustmentFixedOverrideList)
                Me._fixedOverrides = value
            End Set
        End Property

        Public Property Caches() As ForecastingCacheList
            Get
                If Me._caches Is Nothing Then
                    Me._caches = New ForecastingCacheList()
                End If
                Return Me._caches
            End Get
            Set(ByVal value As ForecastingCacheList)
                Me._caches = value
            End Set
        End Property

        Public Property ItemSalesItemRelationships() As ItemSalesItemRelationshipList
            Get
                If Me._itemSalesItemRelationships Is Nothing Then
                    Me._itemSalesItemRelationships = New ItemSalesItemRelationshipList()
                End If
                Return Me._itemSalesItemRelationships
            End Get
            Set(ByVal value As ItemSalesItemRelationshipList)
                Me._itemSalesItemRelationships = value
            End Set
        End Property

        Public Property ComboSalesItemRelationships() As ComboSalesItemRelationshipList
            Get
                If Me._comboSalesItemRelationships Is Nothing Then
                    Me._comboSalesItemRelationships = New ComboSalesItemRelationshipList()
                End If
                Return Me._comboSalesItemRelationships
            End Get
            Set(ByVal value As ComboSalesItemRelationshipList)
                Me._comboSalesItemRelationships = value
            End Set
        End Property

        ''' <summary>
        ''' Copies by round-tripping through SerializationHelper, so only the state that survives
        ''' serialisation is copied.
        ''' </summary>
        Public Function Clone() As ForecastingAdjustmentInfo
            Dim serialized As String = SerializationHelper.Serialise(Me)
            ' DirectCast raises InvalidCastException if Deserialise returns an object of another
            ' type.
            Return DirectCast(SerializationHelper.Deserialise(serialized), ForecastingAdjustmentInfo)
        End Function

        ''' <summary>
        ''' Builds a single-date selection. A sales item id takes precedence over an item id. If
        ''' neither is above 0, both id lists stay Nothing, and their getters do not create them.
        ''' </summary>
        Public Sub New(ByVal contentType As ProjectionContentType, ByVal entityId As Long, ByVal selectedDate As Date, ByVal salesItemId As Long, ByVal itemId As Long, ByVal pastAdjustmentsToReverse As Long)
            MyBase.New()
            ' Single is fixed here, so this overload cannot build a pool selection.
            Me._adjustmentInfoType = AdjustmentInfoType.Single
            ' Date is the day every cache lookup and mirror-date offset compares against, so it
            ' must be the day the caches hold rows for.
            Me._date = selectedDate
            Me._contentType = contentType
            Me._entityID = entityId
            ' An id of 0 or below counts as absent, as it does in GetCacheForDate. Example:
            ' salesItemId 5 with itemId 9 sets SalesItemID to 5, leaves ItemID at 0 and gives
            ' SalesItemIds {5}.
            If salesItemId > 0 Then
                Me._salesItemID = salesItemId
                Me._salesItemIds = New List(Of Long)
                Me._salesItemIds.Add(salesItemId)
            ElseIf itemId > 0 Then
                Me._itemID = itemId
                Me._itemIds = New List(Of Long)
                Me._itemIds.Add(itemId)
            End If

            ' Six lists are created here. EndedLimitTimeOfferItems and both relationship lists are
            ' left to their lazy getters.
            Me._scaleAdjustments = New ForecastingAdjustmentScaleList()
            Me._fixedOverrides = New ForecastingAdjustmentFixedOverrideList()
            Me._specialEvents = New ForecastingAdjustmentTypeList()
            Me._introduceItemImpacts = New ForecastingIntroduceItemImpactList()
            Me._introduceItems = New ForecastingIntroduceItemList()
            Me._caches = New ForecastingCacheList()
            ' Fields are written directly rather than through the setters, so construction raises
            ' no PropertyChanged and leaves Items unbuilt.
            Me._pastAdjustmentsToReverse = pastAdjustmentsToReverse
        End Sub

        ''' <summary>
        ''' Lists are stored as passed; the lazy getters replace any Nothing on first access. Date
        ''' is not set here, and the cache lookups match on Date.
        ''' </summary>
        Public Sub New(ByVal infoType As AdjustmentInfoType, ByVal contentType As ProjectionContentType, ByVal startDate As Date, ByVal endDate As Date, ByVal entityId As Long, ByVal salesItemIds As List(Of Long), ByVal itemIds As List(Of Long), ByVal scaleAdjustments As ForecastingAdjustmentScaleList, ByVal fixedOverrides As ForecastingAdjustmentFixedOverrideList, ByVal specialEvents As ForecastingAdjustmentTypeList, ByVal introduceItems As ForecastingIntroduceItemList, ByVal introduceItemImpacts As ForecastingIntroduceItemImpactList, ByVal caches As ForecastingCacheList, ByVal itemSalesItemRelationships As ItemSalesItemRelationshipList, ByVal comboSalesItemRelationships As ComboSalesItemRelationshipList, ByVal pastAdjustmentsToReverse As Long)
            ' SalesItemID and ItemID are not set here and stay 0 unless assigned later. The
            ' SalesItem and InventoryItem branches, and GetCacheForDate, then treat the selection
            ' as having no id.
            Me._adjustmentInfoType = infoType
            Me._contentType = contentType
            Me._startDate = startDate
            Me._endDate = endDate
            Me._entityID = entityId
            ' Lists are stored by reference, so later changes the caller makes to them are seen by
            ' this instance, and Nothing is accepted until a lazy getter replaces it.
            Me._salesItemIds = salesItemIds
            Me._itemIds = itemIds
            Me._scaleAdjustments = scaleAdjustments
            Me._fixedOverrides = fixedOverrides
            Me._specialEvents = specialEvents
            Me._introduceItemImpacts = introduceItemImpacts
            Me._introduceItems = introduceItems
            Me._caches = caches
            Me._itemSalesItemRelationships = itemSalesItemRelationships
            Me._comboSalesItemRelationships = comboSalesItemRelationships
            Me._pastAdjustmentsToReverse = pastAdjustmentsToReverse
        End Sub

        ''' <summary>
        ''' Linear scan over the lazy list, so an unset list returns False. ModifyOriginalForecast
        ''' uses it to find mirrored introduced items that feed a given inventory item.
        ''' </summary>
        Public Function HasItemSalesItemRelationship(ByVal salesItemId As Long, ByVal itemId As Long) As Boolean
            For Each itemSalesItemRelationship As ItemSalesItemRelationship In Me.ItemSalesItemRelationships
                If itemSalesItemRelationship.SalesItemID = salesItemId AndAlso itemSalesItemRelationship.ItemID = itemId Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Linear scan over the lazy list, so an unset list returns False. ModifyOriginalForecast
        ''' uses it to find mirrored combos that contain a given sales item.
        ''' </summary>
        Public Function HasComboSalesItemRelationship(ByVal comboId As Long, ByVal salesItemId As Long) As Boolean
            For Each comboSalesItemRelationship As ComboSalesItemRelationship In Me.ComboSalesItemRelationships
                If comboSalesItemRelationship.ComboID = comboId AndAlso comboSalesItemRelationship.SalesItemID = salesItemId Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' True if any entry has a fixed amount, but the calculations read only the first entry.
        ''' </summary>
        Public Function HasFixed() As Boolean
            For Each adjustmentFixedOverride As ForecastingAdjustmentFixedOverride In Me.FixedOverrides
                If adjustmentFixedOverride.HasFixed() Then
                    Return True
                End If
            Next
            Return False
        End Function

        Public Function HasScale() As Boolean
            ' The property read creates the list when needed, so these count checks cannot hit
            ' Nothing.
            Return Me.ScaleAdjustments.Count > 0
        End Function

        Public Function HasSpecialEvent() As Boolean
            Return Me.SpecialEvents.Count > 0
        End Function

        Public Function HasIntroduceItem() As Boolean
            Return Me.IntroduceItems.Count > 0
        End Function

        Public Function HasIntroduceItemImpact() As Boolean
            Return Me.IntroduceItemImpacts.Count > 0
        End Function
        ''' <summary>
        ''' ApplyCurrentAdjustments checks this first, and a True result makes the override win over
        ''' fixed and percentage adjustments.
        ''' </summary>
        Public Function HasOverride() As Boolean
            For Each adjustmentFixedOverride As ForecastingAdjustmentFixedOverride In Me.FixedOverrides
                If adjustmentFixedOverride.HasOverride() Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Ended limited time offer items, caches and relationships do not count toward emptiness.
        ''' </summary>
        Public Function IsEmpty() As Boolean
            ' An info whose fixed and override entries report neither HasFixed nor HasOverride
            ' still counts as empty, because those two are tested through the entries' own checks
            ' and not by the list count.
            Return (Not Me.HasFixed() AndAlso Not Me.HasOverride() AndAlso Not Me.HasScale() AndAlso Not HasSpecialEvent() AndAlso Not HasIntroduceItem() AndAlso Not HasIntroduceItemImpact())
        End Function

        ''' <summary>
        ''' Pool selections return Nothing. Reversing uses cached actuals, and applying uses
        ''' original forecasts.
        ''' </summary>
        Private Function GetIntroduceItemsScales(ByVal calculateTransaction As Boolean, ByVal isForReversing As Boolean, Optional ByVal periodMinuteStart As Int16 = -1) As List(Of Double)
            ' A pool spans several dates or items, so no single cache row applies. Callers replace
            ' the Nothing with an empty list.
            If (Me.SelectionType = AdjustmentInfoType.Pool) Then
                Return Nothing
            End If

            ' One entry per contributing item. CalculateFinalPercentage adds them all to a base of
            ' 1.0.
            Dim scales As New List(Of Double)

            For Each adjustmentIntroduceItem As ForecastingIntroduceItem In Me.IntroduceItems
                ' Copied to a local so the Exists lambda compares against this iteration's id.
                Dim introduceSalesItemId As Long = adjustmentIntroduceItem.SalesItemID
                ' Reversing sets an ended limited time offer item's Scale to 1.0 on the item
                ' itself, so later calls also see 1.0. Other items are reversed only when
                ' ReverseOut is set.
                If isForReversing AndAlso adjustmentIntroduceItem.LimitedTimeOffer AndAlso _
                        Me.EndedLimitTimeOfferItems.Exists(Function(x) x.SalesItemID = introduceSalesItemId) Then
                    adjustmentIntroduceItem.Scale = 1.0
                ElseIf isForReversing AndAlso Not adjustmentIntroduceItem.ReverseOut Then
                    Continue For
                End If

                ' A ContentType not listed here adds nothing for the item.
                Select Case Me.ContentType
                    Case ProjectionContentType.SalesSummary
                        Dim adjustmentScale As Double = 0.0
                        Dim salesItemActual As Double = 0.0
                        Dim summaryActual As Double = 0.0

                        ' When calculateTransaction is set, the sales item value is read as
                        ' transactions; otherwise it is read as an amount.
                        If isForReversing Then
                            salesItemActual = Me.GetActualFromCache(adjustmentIntroduceItem.SalesItemID, -1, Not calculateTransaction, calculateTransaction)
                            ' The summary row is read with returnAmount False. With no ids that
                            ' still yields the amount, or the transactions when
                            ' calculateTransaction is set, so it matches the sales item value.
                            summaryActual = Me.GetActualFromCache(-1, -1, False, calculateTransaction)
                        Else
                            ' These reads go through GetOriginalForecastFromCache, so any mirror
                            ' adjustment from ModifyOriginalForecast is already in both the
                            ' numerator and the denominator.
                            salesItemActual = Me.GetOriginalForecastFromCache(adjustmentIntroduceItem.SalesItemID, -1, Not calculateTransaction, calculateTransaction)
                            summaryActual = Me.GetOriginalForecastFromCache(-1, -1, False, calculateTransaction)
                        End If

                        ' For a summary, the item scale is weighted by the item's share of the
                        ' summary. Example: scale 0.5 with 300 of 6000 gives 0.025. A zero summary
                        ' gives 0.
                        If (summaryActual <> 0) Then
                            adjustmentScale = salesItemActual / summaryActual
                        End If
                        scales.Add(adjustmentIntroduceItem.Scale * adjustmentScale)

                    Case ProjectionContentType.SalesItem
                        ' The adjusted sales item itself takes its scale directly. Any other
                        ' introduced item reaches it through its combo ratio.
                        If adjustmentIntroduceItem.SalesItemID <> Me.SalesItemID Then
                            ' The parent is the introduced sales item and the child is this info's
                            ' SalesItemID. The ratio is the combo's SalesUnitQty, which is 0 when
                            ' the introduced item is not a combo containing the child. Example:
                            ' scale 0.1 on a combo forecasting 200, SalesUnitQty 2 and a child
                            ' forecast of 400 adds 0.1.
                            Dim scale As Double = GetChildScaleFromParentSalesItem(adjustmentIntroduceItem.SalesItemID, adjustmentIntroduceItem.Scale,
                                                                                   GetRatioComboSalesItem(adjustmentIntroduceItem.SalesItemID, Me.SalesItemID),
                                                                                   If(isForReversing, GetActualFromCache(Me.SalesItemID, -1), GetOriginalForecastFromCache(Me.SalesItemID, -1)),
                                                                                   isForReversing, periodMinuteStart)
                            ' A zero child scale, e.g. from a missing relationship or a zero child
                            ' forecast, is left out of the list.
                            If scale <> 0.0 Then
                                scales.Add(scale)
                            End If
                        Else
                            ' Example: a scale of 0.15 on the adjusted sales item itself adds 0.15
                            ' to the factor.
                            scales.Add(adjustmentIntroduceItem.Scale)
                        End If

                    Case ProjectionContentType.InventoryItem
                        ' For an inventory item the ratio is the introduced sales item's
                        ' InventoryQty in that item. When applying, the child forecast is read
                        ' with periodMinuteStart, so interval mirror data for the item is used.
                        Dim scale As Double = GetChildScaleFromParentSalesItem(adjustmentIntroduceItem.SalesItemID, adjustmentIntroduceItem.Scale,
                                                                               GetRatioItemSalesItem(adjustmentIntroduceItem.SalesItemID, Me.ItemID),
                                                                               If(isForReversing, GetActualFromCache(-1, Me.ItemID), GetOriginalForecastFromCache(-1, Me.ItemID, False, False, periodMinuteStart)),
                                                                               isForReversing, periodMinuteStart)
                        If scale <> 0.0 Then
                            scales.Add(scale)
                        End If
                End Select

            Next

            Return scales
        End Function

        ''' <summary>
        ''' This follows the same rules as GetIntroduceItemsScales, except that no limited time
        ''' offer item is reset to 1.0.
        ''' </summary>
        Private Function GetIntroduceItemImpactsScales(ByVal calculateTransaction As Boolean, ByVal isForReversing As Boolean, Optional ByVal periodMinuteStart As Int16 = -1) As List(Of Double)
            If (Me.SelectionType = AdjustmentInfoType.Pool) Then
                Return Nothing
            End If

            Dim scales As New List(Of Double)

            ' Impacts are not compared with EndedLimitTimeOfferItems, so when reversing only
            ' ReverseOut decides whether an impact contributes.
            For Each adjustmentIntroduceItem As ForecastingIntroduceItemImpact In Me.IntroduceItemImpacts
                If isForReversing AndAlso Not adjustmentIntroduceItem.ReverseOut Then
                    Continue For
                End If

                Select Case Me.ContentType
                    Case ProjectionContentType.SalesSummary
                        Dim adjustmentScale As Double = 0.0
                        Dim salesItemActual As Double = 0.0
                        Dim summaryActual As Double = 0.0

                        If isForReversing Then
                            salesItemActual = Me.GetActualFromCache(adjustmentIntroduceItem.SalesItemID, -1, Not calculateTransaction, calculateTransaction)
                            summaryActual = Me.GetActualFromCache(-1, -1, False, calculateTransaction)
                        Else
                            salesItemActual = Me.GetOriginalForecastFromCache(adjustmentIntroduceItem.SalesItemID, -1, Not calculateTransaction, calculateTransaction)
                            summaryActual = Me.GetOriginalForecastFromCache(-1, -1, False, calculateTransaction)
                        End If

                        If (summaryActual <> 0) Then
                            adjustmentScale = salesItemActual / summaryActual
                        End If
                        ' Example: an impact scale of -0.2 on a sales item worth 500 of a 5000
                        ' summary adds -0.02.
                        scales.Add(adjustmentIntroduceItem.Scale * adjustmentScale)

                    Case ProjectionContentType.SalesItem
                        If adjustmentIntroduceItem.SalesItemID <> Me.SalesItemID Then
                            Dim scale As Double = GetChildScaleFromParentSalesItem(adjustmentIntroduceItem.SalesItemID, adjustmentIntroduceItem.Scale,
                                                                                   GetRatioComboSalesItem(adjustmentIntroduceItem.SalesItemID, Me.SalesItemID),
                                                                                   If(isForReversing, GetActualFromCache(Me.SalesItemID, -1), GetOriginalForecastFromCache(Me.SalesItemID, -1)),
                                                                                   isForReversing, periodMinuteStart)
                            If (scale <> 0.0) Then
                                scales.Add(scale)
                            End If
                        Else
                            scales.Add(adjustmentIntroduceItem.Scale)
                        End If

                    Case ProjectionContentType.InventoryItem
                        ' Unlike the same branch for introduced items, the child forecast here is
                        ' read for the whole day even when periodMinuteStart is set.
                        Dim scale As Double = GetChildScaleFromParentSalesItem(adjustmentIntroduceItem.SalesItemID, adjustmentIntroduceItem.Scale,
                                                                                GetRatioItemSalesItem(adjustmentIntroduceItem.SalesItemID, Me.ItemID),
                                                                                If(isForReversing, GetActualFromCache(-1, Me.ItemID), GetOriginalForecastFromCache(-1, Me.ItemID)),
                                                                                isForReversing, periodMinuteStart)
                        If scale <> 0.0 Then
                            scales.Add(scale)
                        End If
                End Select

            Next

            Return scales
        End Function

        ''' <summary>
        ''' The parent's forecast (or actual when reversing) × parent scale × ratio gives the child
        ''' amount, which is then divided by the child's forecast. Example: 200 × 0.1 × 2 = 40, and
        ''' 40 / 400 gives 0.1. A zero child forecast gives 0.
        ''' </summary>
        Private Function GetChildScaleFromParentSalesItem(ByVal parentSalesItemId As Long, ByVal parentSalesItemScale As Double, ByVal ratioParentChild As Double,
                                                          ByVal originalForecastForChild As Double, ByVal isForReversing As Boolean, Optional ByVal periodMinuteStart As Int16 = -1) As Double
            Dim childScale As Double
            ' The parent's value is read here rather than passed in. Reversing reads its whole-day
            ' actual, while applying reads its mirrored original forecast for periodMinuteStart.
            Dim childAmount As Double = (If(isForReversing, GetActualFromCache(parentSalesItemId, -1), GetOriginalForecastFromCache(parentSalesItemId, -1, False, False, periodMinuteStart)) _
                                            * parentSalesItemScale * ratioParentChild)
            If originalForecastForChild <> 0.0 Then
                childScale = childAmount / originalForecastForChild
            Else
                childScale = 0.0
            End If
            Return childScale
        End Function

        ''' <summary>
        ''' For a whole day, a scale that covers the full day from calendarDateTime to the next day
        ''' adds Scale. A scale that starts at or after calendarDateTime adds StartDatePartialScale.
        ''' A scale that started earlier and ends within the day adds EndDatePartialScale. For an
        ''' interval, the scale counts when calendarDateTime is in [StartDateTime, EndDateTime).
        ''' </summary>
        Private Function GetScales(ByVal periodMinuteStart As Int16, ByVal calendarDateTime As Date) As List(Of Double)
            If (Me.SelectionType = AdjustmentInfoType.Pool) Then
                Return Nothing
            End If

            Dim scales As New List(Of Double)
            ' A negative periodMinuteStart means a whole-day calculation, and the window tested is
            ' calendarDateTime up to one day later.
            If periodMinuteStart < 0 Then

                For Each adjustmentScale As ForecastingAdjustmentScale In Me.ScaleAdjustments
                    ' Example for day D at midnight: a scale from the day before D to the day
                    ' after D adds Scale, one starting at 14:00 on D adds StartDatePartialScale,
                    ' and one from the day before D ending at 10:00 on D adds EndDatePartialScale.
                    If (adjustmentScale.StartDateTime <= calendarDateTime) AndAlso (adjustmentScale.EndDateTime >= calendarDateTime.AddDays(1)) Then
                        scales.Add(adjustmentScale.Scale)
                    ElseIf (adjustmentScale.StartDateTime >= calendarDateTime) Then
                        scales.Add(adjustmentScale.StartDatePartialScale)
                    ElseIf (adjustmentScale.EndDateTime > calendarDateTime) Then
                        scales.Add(adjustmentScale.EndDatePartialScale)
                    End If

                Next
            Else
                For Each adjustmentScale As ForecastingAdjustmentScale In Me.ScaleAdjustments
                    ' Example: a scale from 11:00 to 14:00 counts for the 13:45 period but not for
                    ' the 14:00 period.
                    If ((calendarDateTime >= adjustmentScale.StartDateTime) AndAlso (calendarDateTime < adjustmentScale.EndDateTime)) Then
                        scales.Add(adjustmentScale.Scale)
                    End If
                Next
            End If

            Return scales
        End Function

        ''' <summary>
        ''' For a whole day each event adds WholeDayScale. For an interval only the first period
        ''' whose MinuteStart matches is used. An event with no matching period adds nothing.
        ''' </summary>
        Private Function GetSpecialEventScales(ByVal periodMinuteStart As Int16) As List(Of Double)
            If (Me.SelectionType = AdjustmentInfoType.Pool) Then
                Return Nothing
            End If

            Dim scales As New List(Of Double)

            For Each specialEvent As ForecastingAdjustmentType In Me.SpecialEvents
                ' The test is repeated for each event, so a whole-day call adds one value per
                ' event, even when its WholeDayScale is 0.
                If periodMinuteStart < 0 Then
                    scales.Add(specialEvent.WholeDayScale)
                Else : For Each period As ForecastingAdjustmentTypePeriod In specialEvent.Periods
                        ' MinuteStart must equal periodMinuteStart exactly. A period that merely
                        ' covers the time without starting there does not match.
                        If period.MinuteStart = periodMinuteStart Then
                            scales.Add(period.Scale)
                            Exit For
                        End If
                    Next
                End If
            Next

            Return scales
        End Function

        ''' <summary>
        ''' Only the first FixedOverrides entry is used. For a whole day the result is AmountFixed
        ''' divided by the summary forecast, e.g. 500 / 10000 = 0.05. A zero forecast gives 0. For
        ''' an interval, PeriodScaleFixed applies only in the half-open window [FixedStartTime,
        ''' FixedEndTime).
        ''' </summary>
        Private Function GetFixedScale(ByVal periodMinuteStart As Int16, ByVal calendarDateTime As Date) As Double
            ' Returning Nothing from a Double function yields 0.0.
            If (Me.SelectionType = AdjustmentInfoType.Pool) Then
                Return Nothing
            End If

            If Not Me.HasFixed() Then
                Return 0.0
            End If

            If periodMinuteStart < 0 Then
                ' The denominator is the summary original forecast for Date after mirror
                ' adjustments, even when this info is for a sales item or an inventory item.
                Dim adjustedByAmountNotInRollupForecast As Decimal = CDec(Me.GetOriginalForecastFromCache(-1, -1, False, False))
                If Decimal.Compare(adjustedByAmountNotInRollupForecast, Decimal.Zero) = 0 Then
                    Return 0.0
                End If
                ' CDec above raises OverflowException for a Double that is NaN or outside the
                ' Decimal range, and the Decimal quotient is converted back to Double here.
                Return CType(Decimal.Divide(Me.FixedOverrides(0).AmountFixed, adjustedByAmountNotInRollupForecast), Double)

            Else
                ' The window is checked only for intervals. A whole-day call uses AmountFixed
                ' whatever FixedStartTime and FixedEndTime hold.
                If (calendarDateTime >= Me.FixedOverrides(0).FixedStartTime AndAlso calendarDateTime < Me.FixedOverrides(0).FixedEndTime) Then
                    Return Me.FixedOverrides(0).PeriodScaleFixed
                Else
                    Return 0.0
                End If
            End If

        End Function

        ''' <summary>
        ''' The result is (override − original) / original, using the first entry only. Example:
        ''' 12000 against 10000 gives 0.2. A zero forecast gives 0. An override of 0 gives -1.
        ''' </summary>
        Private Function GetOverrideScale() As Double
            If (Me.SelectionType = AdjustmentInfoType.Pool) Then
                Return Nothing
            End If

            If Not Me.HasOverride() Then
                Return 0.0
            End If

            ' The summary forecast is the base even for item content, so the same relative change
            ' is applied to item forecasts by ApplyOverrideAdjustment.
            Dim originalForecast As Double = Me.GetOriginalForecastFromCache(-1, -1, False, False)
            If originalForecast = 0.0 Then
                Return 0.0
            End If

            Return (CType(Me.FixedOverrides(0).AmountOverride, Double) - originalForecast) / originalForecast

        End Function

        ''' <summary>
        ''' Items without a mirror for this sales item leave the forecast unchanged.
        ''' </summary>
        Public Function GetMirrorIntervalForecast(ByVal salesItemId As Long, ByVal originalForecast As Double, ByVal isAmount As Boolean,
                                                  ByVal is15MinInterval As Int16) As Double

            ' A mirror for this sales item is an introduced item with the same SalesItemID and a
            ' copy source, and ModifyByDirectMirrorItems then uses only the last one.
            Dim directMirrorItems As List(Of ForecastingIntroduceItem) = Me.IntroduceItems.Where(
                Function(x)
                    Return x.SalesItemID = salesItemId AndAlso x.CopySalesItemID > 0
                End Function).ToList()

            If directMirrorItems.Count > 0 Then
                ' Amounts are converted from the cache's amount to Double, while quantities are
                ' taken as they are.
                If isAmount Then
                    Return ModifyByDirectMirrorItems(originalForecast, directMirrorItems, Function(x) Convert.ToDouble(x.ActualAmount), is15MinInterval)
                Else : Return ModifyByDirectMirrorItems(originalForecast, directMirrorItems, Function(x) x.ActualQuantity, is15MinInterval)
                End If
            Else
                Return originalForecast
            End If

        End Function

        ''' <summary>
        ''' Returns the original forecast adjusted for mirrored introduced items, i.e. those with a
        ''' CopySalesItemID above 0. A sales item takes precedence over an item, and with neither
        ''' the summary is used.
        ''' </summary>
        Public Function ModifyOriginalForecast(ByVal salesItemId As Long, ByVal itemId As Long, ByVal isAmount As Boolean, ByVal isTransaction As Boolean,
                                               ByVal originalForecast As Double, ByVal is15MinInterval As Int16) As Double

            ' Only the first ended entry for salesItemId is checked. Summary and item calls pass
            ' an id of 0 or below, which matches only an entry stored with that same id.
            Dim endedLtoItem As ForecastingIntroduceItem = Me.EndedLimitTimeOfferItems.FirstOrDefault(Function(x) x.SalesItemID = salesItemId)
            ' A limited time offer that ended before Date forecasts 0 for that sales item, before
            ' any mirroring is considered.
            If (endedLtoItem IsNot Nothing AndAlso endedLtoItem.IntroduceDateEnd < Me.[Date]) Then
                Return 0.0
            ElseIf is15MinInterval >= 0 Then
                If (salesItemId > 0) Then
                    Return Me.GetMirrorIntervalForecast(salesItemId, originalForecast, isAmount, is15MinInterval)
                ElseIf itemId > 0 Then
                    ' In an interval, every mirrored introduced item that uses this inventory item
                    ' contributes, and its quantity change is weighted by InventoryQty. The
                    ' interval start is passed on so the cache rows match that period.
                    Dim directMirrorItem As List(Of ForecastingIntroduceItem) = Me.IntroduceItems.Where(
                            Function(x)
                                Return Me.HasItemSalesItemRelationship(x.SalesItemID, itemId) AndAlso x.CopySalesItemID > 0
                            End Function).ToList()

                    Return ModifyByLinkedMirrorItems(originalForecast, itemId, directMirrorItem, Function(x) x.OriginalForecastQuantity, Function(x) x.ActualQuantity, AddressOf Me.GetRatioItemSalesItem, is15MinInterval)

                Else : Return originalForecast
                End If
            ElseIf salesItemId <= 0 AndAlso itemId <= 0 Then
                ' Whole-day summary: every mirrored introduced item adds its change at a ratio of
                ' 1.0. Example: mirrors changing by +30 and -10 raise the summary by 20.
                Dim linkedMirrorItems As List(Of ForecastingIntroduceItem) = Me.IntroduceItems.Where(
                        Function(x)
                            Return x.CopySalesItemID > 0
                        End Function).ToList()
                If (isTransaction) Then
                    Return ModifyByLinkedMirrorItems(originalForecast, 0, linkedMirrorItems, Function(x) x.OriginalForecastTransaction, _
                                                     Function(x) x.ActualTransaction, Function(x, y) 1.0, -1)
                Else : Return ModifyByLinkedMirrorItems(originalForecast, 0, linkedMirrorItems, Function(x) Convert.ToDouble(x.OriginalForecastAmount), _
                                                         Function(x) Convert.ToDouble(x.ActualAmount), Function(x, y) 1.0, -1)
                End If
            ElseIf salesItemId > 0 Then
                Dim comboMirrorItems As List(Of ForecastingIntroduceItem) = Me.IntroduceItems.Where(
                        Function(x)
                            Return x.SalesItemID = salesItemId AndAlso x.CopySalesItemID > 0
                        End Function).ToList()
                ' A mirror of this same sales item replaces the forecast. Otherwise changes from
                ' combos containing it are added, weighted by SalesUnitQty.
                If comboMirrorItems.Count > 0 Then
                    If isAmount Then
                        Return ModifyByDirectMirrorItems(originalForecast, comboMirrorItems, Function(x) Convert.ToDouble(x.ActualAmount), is15MinInterval)
                    Else : Return ModifyByDirectMirrorItems(originalForecast, comboMirrorItems, Function(x) x.ActualQuantity, is15MinInterval)
                    End If
                Else
                    ' Excludes mirrors of this same sales item, which the branch above handles,
                    ' and keeps mirrored combos that contain salesItemId. Example: a combo change
                    ' of 15 with SalesUnitQty 2 adds 30.
                    Dim linkedMirrorItems As List(Of ForecastingIntroduceItem) = Me.IntroduceItems.Where(
                            Function(x)
                                Return x.SalesItemID <> salesItemId AndAlso x.CopySalesItemID > 0 AndAlso Me.HasComboSalesItemRelationship(x.SalesItemID, salesItemId)
                            End Function).ToList()
                    If isAmount Then
                        Return ModifyByLinkedMirrorItems(originalForecast, salesItemId, linkedMirrorItems, Function(x) Convert.ToDouble(x.OriginalForecastAmount),
                                                        Function(x) Convert.ToDouble(x.ActualAmount), AddressOf Me.GetRatioComboSalesItem, -1)
                    Else : Return ModifyByLinkedMirrorItems(originalForecast, salesItemId, linkedMirrorItems, Function(x) x.OriginalForecastQuantity,
                                                        Function(x) x.ActualQuantity, AddressOf Me.GetRatioComboSalesItem, -1)
                    End If
                End If
            ElseIf itemId > 0 Then
                ' Whole-day inventory item: the quantity changes of mirrored sales items that use
                ' it are added, weighted by InventoryQty. Passing -1 makes the linked lookup
                ' ignore intervals.
                Dim linkedMirrorItems As List(Of ForecastingIntroduceItem) = Me.IntroduceItems.Where(
                            Function(x)
                                Return Me.HasItemSalesItemRelationship(x.SalesItemID, itemId) AndAlso x.CopySalesItemID > 0
                            End Function).ToList()

                Return ModifyByLinkedMirrorItems(originalForecast, itemId, linkedMirrorItems, Function(x) x.OriginalForecastQuantity, Function(x) x.ActualQuantity, AddressOf Me.GetRatioItemSalesItem, -1)
            Else : Return originalForecast
            End If

        End Function

        ''' <summary>
        ''' Only the last matching mirror item is used. The mirror date is CopyDateStart plus the
        ''' offset of Date from IntroduceDateStart. Example: introduced on the 10th, Date the 12th,
        ''' copied from the 1st gives the 3rd.
        ''' </summary>
        Private Function ModifyByDirectMirrorItems(ByVal originalForecast As Double, ByVal mirrorIntroItems As List(Of ForecastingIntroduceItem),
                                                ByVal getActualValue As Func(Of ForecastingCache, Double), ByVal is15MinInterval As Int16) As Double

            Dim modifiedOriginalForecast As Double = originalForecast
            ' Last raises InvalidOperationException on an empty list. Both callers check Count
            ' before calling.
            Dim mirrorItem As ForecastingIntroduceItem = mirrorIntroItems.Last()
            Dim mirorDate As Date = mirrorItem.CopyDateStart + (Me.Date - mirrorItem.IntroduceDateStart)

            If is15MinInterval >= 0 Then
                ' SingleOrDefault throws if more than one cache matches. If no cache matches, the
                ' forecast is kept unchanged.
                Dim mirrorCache As ForecastingCache = Me.Caches.SingleOrDefault(Function(x)
                                                                                    ' Interval mirror rows are keyed by the introduced
                                                                                    ' sales item, the copy source and MirrorDate, and
                                                                                    ' not by Date. Long.MinValue marks a row whose sales
                                                                                    ' item column was missing.
                                                                                    Return x.SalesItemID <> Long.MinValue AndAlso x.SalesItemID = mirrorItem.SalesItemID AndAlso x.MirrorDate = mirorDate _
                                                                                        AndAlso x.Interval = is15MinInterval AndAlso x.MirrorSalesItemID = mirrorItem.CopySalesItemID
                                                                                End Function)
                If mirrorCache IsNot Nothing Then
                    ' The mirror's actual replaces the forecast outright; it is not added to it.
                    modifiedOriginalForecast = getActualValue.Invoke(mirrorCache)
                End If
                Return modifiedOriginalForecast
            Else : Dim mirrorCache As ForecastingCache = Me.Caches.SingleOrDefault(Function(x)
                                                                                      ' Whole-day mirror rows are the copy source's own
                                                                                      ' rows on the mirror date with Interval -1.
                                                                                      Return x.SalesItemID <> Long.MinValue AndAlso x.SalesItemID = mirrorItem.CopySalesItemID AndAlso x.Date = mirorDate _
                                                                                          AndAlso x.Interval = -1
                                                                                  End Function)
                If mirrorCache IsNot Nothing Then
                    modifiedOriginalForecast = getActualValue.Invoke(mirrorCache)
                End If
            End If
            Return modifiedOriginalForecast

        End Function

        ''' <summary>
        ''' Adds (actual − original) × ratio for each mirror item. Example: 120 − 100 with a ratio
        ''' of 2 adds 40. A missing cache counts as 0, and a missing relationship gives a ratio of
        ''' 0, which adds nothing.
        ''' </summary>
        Private Function ModifyByLinkedMirrorItems(ByVal originalForecast As Double, ByVal id As Long, ByVal mirrorIntroItems As List(Of ForecastingIntroduceItem),
                                                ByVal getOriginalValue As Func(Of ForecastingCache, Double), ByVal getActualValue As Func(Of ForecastingCache, Double),
                                                ByVal getRatio As Func(Of Long, Long, Double), Optional ByVal periodminuteStart As Int16 = -1) As Double

            Dim modifiedOriginalForecast As Double = originalForecast
            For Each mirrorItem As ForecastingIntroduceItem In mirrorIntroItems
                ' Each mirror has its own offset, so two mirrors introduced on different days read
                ' different source dates.
                Dim mirrorDate As Date = mirrorItem.CopyDateStart + (Me.Date - mirrorItem.IntroduceDateStart)
                Dim mirrorItemId As Long = mirrorItem.CopySalesItemID
                Dim linkedSalesItemId As Long = mirrorItem.SalesItemID

                Dim mirrorSummaryCache As ForecastingCache = New ForecastingCache()
                Dim intervalCache As ForecastingCache = New ForecastingCache()
                If periodminuteStart >= 0 Then
                    ' SingleOrDefault throws if more than one cache matches; FirstOrDefault takes
                    ' the first.
                    intervalCache = Me.Caches.SingleOrDefault(Function(x)
                                                                        ' The actual comes from the copy source on the
                                                                        ' mirror date. Interval rows must match
                                                                        ' periodminuteStart exactly.
                                                                        Return x.SalesItemID = mirrorItemId AndAlso x.Date = mirrorDate _
                                                                            AndAlso x.Interval = periodminuteStart
                                                                    End Function)
                    mirrorSummaryCache = Me.Caches.FirstOrDefault(Function(x)
                                                                ' The baseline is the introduced item's own forecast
                                                                ' on Date, so the change is how far the copy
                                                                ' source's actual differs from that forecast.
                                                                Return x.SalesItemID = linkedSalesItemId AndAlso x.Date = Me.Date _
                                                                    AndAlso x.Interval = periodminuteStart
                                                            End Function)
                Else
                    intervalCache = Me.Caches.SingleOrDefault(Function(x)
                                                                  Return x.SalesItemID = mirrorItemId AndAlso x.Date = mirrorDate
                                                              End Function)
                    mirrorSummaryCache = Me.Caches.FirstOrDefault(Function(x)
                                                                      Return x.SalesItemID = linkedSalesItemId AndAlso x.Date = Me.Date
                                                                  End Function)
                End If
                Dim mirrorItemActual As Double = If(intervalCache Is Nothing, 0.0, getActualValue.Invoke(intervalCache))
                Dim mirrorItemOriginal As Double = If(mirrorSummaryCache Is Nothing, 0.0, getOriginalValue.Invoke(mirrorSummaryCache))
                Dim mirrorItemChangeActualVsOriginal As Double = mirrorItemActual - mirrorItemOriginal

                ' The ratio runs from mirrorItem.SalesItemID to id, that is combo to sales item or
                ' sales item to inventory item. The summary path passes a constant 1.0.
                modifiedOriginalForecast = modifiedOriginalForecast + (mirrorItemChangeActualVsOriginal * getRatio.Invoke(mirrorItem.SalesItemID, id))

            Next
            Return modifiedOriginalForecast
        End Function

        ''' <summary>
        ''' Returns the multiplier for the forecast. Introduced-item and item-impact scales are
        ''' added to 1.0. Period scales, special events and the fixed scale are then multiplied in
        ''' as (1 + scale). Example: item scales 0.1 and 0.05 give 1.15; a scale of 0.2 and a
        ''' special event of -0.1 then give 1.15 × 1.2 × 0.9 = 1.242.
        ''' </summary>
        Public Function CalculateFinalPercentage(ByVal periodMinuteStart As Int16, ByVal calendarDateTime As Date, ByVal calculateTransaction As Boolean,
                                                 ByVal isForReversing As Boolean) As Double
            ' When not reversing, percentage scales, special events and item impacts always count.
            ' Fixed and Override count only when reversing, and only if their bit is set in
            ' PastAdjustmentsToReverse.
            Dim isForScaling As Boolean = (Not isForReversing OrElse Me.GetBit(Me.PastAdjustmentsToReverse, PastAdjustmentsToReverseBitNumber.Percentage))
            Dim isForFixed As Boolean = isForReversing AndAlso Me.GetBit(Me.PastAdjustmentsToReverse, PastAdjustmentsToReverseBitNumber.Fixed)
            Dim isForLimitedTimeOffer As Boolean = (isForReversing AndAlso Me.GetBit(Me.PastAdjustmentsToReverse, PastAdjustmentsToReverseBitNumber.Override))
            Dim isForSpecialEvent As Boolean = (Not isForReversing OrElse Me.GetBit(Me.PastAdjustmentsToReverse, PastAdjustmentsToReverseBitNumber.SpecialEvent))
            ' Ended limited time offer items switch item impacts on for reversing even when the
            ' PromotionItem bit is clear.
            Dim isForItemImpact As Boolean = (Not isForReversing OrElse Me.GetBit(Me.PastAdjustmentsToReverse, PastAdjustmentsToReverseBitNumber.PromotionItem) _
                                              OrElse Me.EndedLimitTimeOfferItems.Count > 0)

            ' A non-zero override replaces every other term. An override at or below -100% gives a
            ' factor of 1.0 when reversing, and 0.0 otherwise.
            If isForLimitedTimeOffer Then
                ' GetOverrideScale returns 0 both when there is no override and when the override
                ' equals the forecast, and either way the normal terms are computed instead.
                Dim overridePercentage As Double = Me.GetOverrideScale()
                If overridePercentage <> 0.0 Then
                    If overridePercentage <= -1.0 Then
                        overridePercentage = If(isForReversing, 0, -1)
                    End If
                    Return 1.0 + overridePercentage
                End If
            End If

            Dim resultPercentage As Double = 1.0
            Dim itemScales As New List(Of Double)
            If isForItemImpact Then
                ' The If operator replaces the Nothing returned for a pool with an empty list, so
                ' AddRange does not fail.
                itemScales.AddRange(If(Me.GetIntroduceItemsScales(calculateTransaction, isForReversing, periodMinuteStart), New List(Of Double)))
                itemScales.AddRange(If(Me.GetIntroduceItemImpactsScales(calculateTransaction, isForReversing, periodMinuteStart), New List(Of Double)))
                For Each itemScale As Double In itemScales
                    ' Reassigning the loop variable changes only this local copy, so a NaN or
                    ' Double.MinValue scale contributes 0 and the lists are left as they were.
                    If Double.IsNaN(itemScale) OrElse itemScale = Double.MinValue Then
                        itemScale = 0.0
                    End If
                    resultPercentage = resultPercentage + itemScale
                Next
            End If
            ' If the added item scales cancel out, e.g. a single scale of -1.0, reversing starts
            ' the product from 1.0 instead of 0.0.
            If isForReversing AndAlso resultPercentage = 0.0 Then
                resultPercentage = 1.0
            End If

            ' The list is reused for the multiplied terms, so the item scales must already have
            ' been summed before it is cleared.
            itemScales.Clear()
            If (isForScaling) Then
                itemScales.AddRange(If(Me.GetScales(periodMinuteStart, calendarDateTime), New List(Of Double)))
            End If
            If (isForSpecialEvent) Then
                itemScales.AddRange(If(Me.GetSpecialEventScales(periodMinuteStart), New List(Of Double)))
            End If
            If (isForFixed) Then
                ' The fixed scale is one multiplied term. Example: a fixed amount worth 0.05 of
                ' the forecast multiplies the result by 1.05.
                itemScales.Add(Me.GetFixedScale(periodMinuteStart, calendarDateTime))
            End If

            For Each itemScale As Double In itemScales
                If Double.IsNaN(itemScale) OrElse itemScale = Double.MinValue Then
                    itemScale = 0.0
                End If
                ' A term at or below -100% makes the product 0 when applying. When reversing it is
                ' treated as 0, so it leaves the product unchanged.
                If itemScale <= -1.0 Then
                    itemScale = If(isForReversing, 0, -1)
                End If
                resultPercentage = resultPercentage * (1.0 + itemScale)
            Next

            ' A NaN product falls back to a neutral factor of 1.0, so the forecast is left
            ' unchanged.
            If Double.IsNaN(resultPercentage) Then
                resultPercentage = 1.0
            End If

            Return resultPercentage
        End Function

        ''' <summary>
        ''' An override takes precedence over everything else. Otherwise percentages scale the
        ''' forecast without past adjustments. A fixed amount is then added on top, based on the
        ''' original forecast.
        ''' </summary>
        Public Function ApplyCurrentAdjustments(ByVal periodMinuteStart As Int16, ByVal calendarDateTime As Date, ByVal originalForecast As Double,
                                                ByVal forecastValueWithoutPastAdjustments As Double, ByVal calculateTransaction As Boolean, Optional ByVal origTicketAvg As Double = 0.0) As Double
            ' Whether the override applies is decided by HasOverride alone. The bits in
            ' PastAdjustmentsToReverse matter only for reversing.
            If Me.HasOverride() Then
                Return Me.ApplyOverrideAdjustment(periodMinuteStart, originalForecast, calculateTransaction, origTicketAvg)
            Else
                ' isForReversing is False, so the factor holds introduced items, impacts, scales
                ' and special events, while fixed and override are left to the branches here.
                ' Example: 1000 without past adjustments and a factor of 1.1 gives 1100.
                Dim finalPercentAdjustedForecast As Double = forecastValueWithoutPastAdjustments * Me.CalculateFinalPercentage(periodMinuteStart, calendarDateTime, calculateTransaction, False)
                If Me.HasFixed() Then
                    ' Example: an original of 1000 with a fixed scale of 0.05 adds 50 to 1100,
                    ' giving 1150.
                    Return Me.ApplyFixedAdjustment(periodMinuteStart, calendarDateTime, originalForecast, finalPercentAdjustedForecast, calculateTransaction, origTicketAvg)
                Else
                    Return finalPercentAdjustedForecast
                End If
            End If

        End Function

        ''' <summary>
        ''' With a positive summary forecast in the cache, the override is applied as a ratio.
        ''' Without one, only a sales summary uses the raw override amount. For intervals that
        ''' amount is split evenly over 96. Example: 9600 gives 100 per interval, and with a ticket
        ''' average of 25 that is 4 transactions.
        ''' </summary>
        Public Function ApplyOverrideAdjustment(ByVal periodMinuteStart As Int16, ByVal originalForecast As Double, ByVal calculateTransaction As Boolean,
                                                ByVal origTicketAvg As Double) As Double
            ' The test reads the summary for Date after mirror adjustments, whatever ContentType
            ' is. Example: an override scale of 0.2 turns an original of 500 into 600.
            If Me.GetOriginalForecastFromCache(-1, -1) > 0 Then
                Return originalForecast * (1.0 + Me.GetOverrideScale())
            ElseIf ContentType <> ProjectionContentType.SalesSummary Then
                Return originalForecast
            Else

                ' A whole day takes the full override amount, while an interval takes 1/96 of it.
                Dim intervals As Integer = If(periodMinuteStart < 0, 1, 96)

                If calculateTransaction Then
                    ' A zero ticket average leaves the transaction forecast unchanged, so there is
                    ' no division by zero.
                    If origTicketAvg <> 0 Then
                        Return Convert.ToDouble(Decimal.Divide(Me.FixedOverrides(0).AmountOverride, intervals)) / origTicketAvg
                    Else
                        Return originalForecast
                    End If
                Else
                    Return Convert.ToDouble(Decimal.Divide(Me.FixedOverrides(0).AmountOverride, intervals))
                End If
            End If
        End Function

        ''' <summary>
        ''' For a whole day with a positive summary forecast, original × fixed scale is added. If
        ''' there is no summary forecast, a sales summary adds AmountFixed directly, while
        ''' transactions and other content types stay unchanged.
        ''' </summary>
        Public Function ApplyFixedAdjustment(ByVal periodMinuteStart As Int16, ByVal calendarDateTime As Date, ByVal originalForecast As Double, ByVal adjustedForecast As Double,
                                             ByVal calculateTransaction As Boolean, ByVal origTicketAvg As Double) As Double
            ' A negative periodMinuteStart selects the whole-day rules, and origTicketAvg is used
            ' only in the interval path.
            If periodMinuteStart < 0 Then
                If Me.GetOriginalForecastFromCache(-1, -1) > 0 Then
                    ' Example: an adjusted value of 1100 plus an original of 1000 × 0.05 gives
                    ' 1150.
                    Return adjustedForecast + (originalForecast * Me.GetFixedScale(periodMinuteStart, calendarDateTime))
                ElseIf ContentType <> ProjectionContentType.SalesSummary Then
                    Return adjustedForecast
                ElseIf calculateTransaction Then
                    Return adjustedForecast
                Else : Return adjustedForecast + Convert.ToDouble(Me.FixedOverrides(0).AmountFixed)
                End If
            Else
                ' For an interval, a PeriodScaleFixed between 0 and 100 is applied as a ratio.
                ' Otherwise a sales summary spreads AmountFixed over the affected periods, but
                ' only inside the fixed window. Example: 400 over 8 periods adds 50 per period.
                If (Me.FixedOverrides(0).PeriodScaleFixed <> 0.0 AndAlso Me.FixedOverrides(0).PeriodScaleFixed < 100.0) Then
                    ' GetFixedScale returns PeriodScaleFixed only inside the fixed window, so
                    ' outside it this adds 0.
                    Return adjustedForecast + (originalForecast * Me.GetFixedScale(periodMinuteStart, calendarDateTime))
                ElseIf ContentType <> ProjectionContentType.SalesSummary Then
                    Return adjustedForecast
                ElseIf (calendarDateTime >= Me.FixedOverrides(0).FixedStartTime AndAlso calendarDateTime < Me.FixedOverrides(0).FixedEndTime) Then
                    If calculateTransaction Then
                        If origTicketAvg <> 0 Then
                            ' Example: 400 over 8 periods is 50 per period, and with a ticket
                            ' average of 25 that adds 2 transactions.
                            Return adjustedForecast + Convert.ToDouble(Decimal.Divide(Me.FixedOverrides(0).AmountFixed, Me.FixedOverrides(0).GetNumberOfAffectedPeriodsForFixed())) / origTicketAvg
                        Else
                            Return adjustedForecast
                        End If
                    Else
                        Return adjustedForecast + Convert.ToDouble(Decimal.Divide(Me.FixedOverrides(0).AmountFixed, Me.FixedOverrides(0).GetNumberOfAffectedPeriodsForFixed()))
                    End If
                Else
                    Return adjustedForecast
                End If
            End If
        End Function

        ''' <summary>
        ''' The summary-based share is used only when the item has no cached forecast for Date.
        ''' </summary>
        Public Function GetItemRelativeOriginalForecastFromCache(ByVal salesItemId As Long, ByVal itemId As Long,
                                                                 ByVal itemQtyForDateRange As Double, ByVal salesSummaryForDateRange As Decimal,
                                                                 ByVal numDays As Integer, Optional ByVal returnAmount As Boolean = False) As Double
            ' A cached forecast of exactly 0 triggers the fallback the same way as a missing row.
            Dim originalForecast As Double = Me.GetOriginalForecastFromCache(salesItemId, itemId, returnAmount)
            If originalForecast = 0 Then
                ' The day's share is based on the summary amount for Date after mirror
                ' adjustments.
                Dim salesSummaryForSelectedDate As Decimal = CDec(Me.GetOriginalForecastFromCache(-1, -1))
                originalForecast = Me.GetItemRelativeQuantityForSelectedDate(itemQtyForDateRange, salesSummaryForSelectedDate, salesSummaryForDateRange, numDays)
            End If
            Return originalForecast
        End Function

        ''' <summary>
        ''' One day returns the range quantity unchanged. A non-positive summary splits it evenly.
        ''' Otherwise it is split by the day's share of the summary. Example: 70 units, with 1000 of
        ''' 7000, gives 10.
        ''' </summary>
        Private Function GetItemRelativeQuantityForSelectedDate(ByVal itemQtyForDateRange As Double, ByVal salesSummaryForSelectedDate As Decimal,
                                                                ByVal salesSummaryForDateRange As Decimal, ByVal numDays As Integer) As Double
            ' Example of the even split: 70 units over 7 days with no summary gives 10 per day.
            If (numDays <= 1) Then
                Return itemQtyForDateRange
            ElseIf (salesSummaryForDateRange <= Decimal.Zero OrElse salesSummaryForSelectedDate <= Decimal.Zero) Then
                Return itemQtyForDateRange / numDays
            Else : Return itemQtyForDateRange * Convert.ToDouble(Decimal.Divide(salesSummaryForSelectedDate, salesSummaryForDateRange))
            End If
        End Function

        ''' <summary>
        ''' The raw cached forecast is passed through the mirror logic; actuals are returned
        ''' unmodified.
        ''' </summary>
        Public Function GetOriginalForecastFromCache(ByVal salesItemId As Long, ByVal itemId As Long, Optional ByVal returnAmount As Boolean = False,
                                                     Optional ByVal returnTransaction As Boolean = False, Optional ByVal periodMinuteStart As Int16 = -1) As Double
            ' Forecasts are read with returnActual False, then passed to ModifyOriginalForecast
            ' with periodMinuteStart as the interval. Whole-day reads leave it at -1.
            Dim originalForecast As Double = Me.GetOriginalForecastOrActualFromCache(salesItemId, itemId, returnAmount, returnTransaction, False)
            Return Me.ModifyOriginalForecast(salesItemId, itemId, returnAmount, returnTransaction, originalForecast, periodMinuteStart)
        End Function

        ''' <summary>
        ''' Actuals skip the mirror and ended-offer logic, so an ended limited time offer still
        ''' returns its recorded actual.
        ''' </summary>
        Public Function GetActualFromCache(ByVal salesItemId As Long, ByVal itemId As Long, Optional ByVal returnAmount As Boolean = False,
                                           Optional ByVal returnTransaction As Boolean = False) As Double
            Return Me.GetOriginalForecastOrActualFromCache(salesItemId, itemId, returnAmount, returnTransaction, True)
        End Function

        ''' <summary>
        ''' Amount and transaction cannot both be requested. A missing cache returns 0. With no ids
        ''' and neither flag set, the summary returns its amount, not a quantity.
        ''' </summary>
        Public Function GetOriginalForecastOrActualFromCache(ByVal salesItemId As Long, ByVal itemId As Long, ByVal returnAmount As Boolean,
                                                             ByVal returnTransaction As Boolean, ByVal returnActual As Boolean) As Double
            If returnAmount Then
                If returnTransaction Then
                    Throw New Exception("returnSalesItemAmount and returnTransaction cannot be both True")
                End If
            End If
            ' GetCacheForDate returns the first row for Date, with no filter on Interval.
            Dim itemCache As ForecastingCache = Me.GetCacheForDate(salesItemId, itemId)

            If itemCache Is Nothing Then
                Return 0.0
            End If

            ' Transaction is checked first, ahead of the amount and quantity choice.
            If returnTransaction Then
                Return If(returnActual, itemCache.ActualTransaction, itemCache.OriginalForecastTransaction)

            ElseIf returnAmount Then
                Return Convert.ToDouble(If(returnActual, itemCache.ActualAmount, itemCache.OriginalForecastAmount))

            Else
                If salesItemId > 0 OrElse itemId > 0 Then
                    Return (If(returnActual, itemCache.ActualQuantity, itemCache.OriginalForecastQuantity))
                Else : Return Convert.ToDouble(If(returnActual, itemCache.ActualAmount, itemCache.OriginalForecastAmount))
                End If
            End If
        End Function

        ''' <summary>
        ''' Returns the first cache for Date. A sales item id above 0 takes precedence over an item
        ''' id, and an id of 0 or below means none.
        ''' </summary>
        Private Function GetCacheForDate(ByVal salesItemId As Long, ByVal itemId As Long) As ForecastingCache
            If (salesItemId > 0) Then
                For Each itemCache As ForecastingCache In Me.Caches
                    ' ItemID of 0 or below keeps item rows out of sales item lookups. Example:
                    ' salesItemId 5 matches a row (5, -1) but not a row (5, 9).
                    If itemCache.Date = Me.Date AndAlso itemCache.SalesItemID = salesItemId AndAlso itemCache.ItemID <= 0 Then
                        Return itemCache
                    End If
                Next
            ElseIf (itemId > 0) Then
                For Each itemCache As ForecastingCache In Me.Caches
                    If itemCache.Date = Me.Date AndAlso itemCache.ItemID = itemId AndAlso itemCache.SalesItemID <= 0 Then
                        Return itemCache
                    End If
                Next
            Else
                For Each itemCache As ForecastingCache In Me.Caches
                    If itemCache.Date = Me.Date AndAlso itemCache.SalesItemID <= 0 AndAlso itemCache.ItemID <= 0 Then
                        Return itemCache
                    End If
                Next
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns InventoryQty for the pair, or 0 if the pair is absent.
        ''' </summary>
        Private Function GetRatioItemSalesItem(ByVal salesItemId As Long, ByVal itemId As Long) As Double
            ' If a pair appears twice, only the first entry's InventoryQty is used.
            For Each relationship As ItemSalesItemRelationship In Me.ItemSalesItemRelationships
                If (relationship.SalesItemID = salesItemId AndAlso relationship.ItemID = itemId) Then

                    Return relationship.InventoryQty
                End If
            Next
            Return 0.0
        End Function

        ''' <summary>
        ''' Returns SalesUnitQty for the pair, or 0 if the pair is absent.
        ''' </summary>
        Private Function GetRatioComboSalesItem(ByVal comboId As Long, ByVal salesItemId As Long) As Double
            ' If a pair appears twice, only the first entry's SalesUnitQty is used.
            For Each relationship As ComboSalesItemRelationship In Me.ComboSalesItemRelationships
                If (relationship.ComboID = comboId AndAlso relationship.SalesItemID = salesItemId) Then
                    Return relationship.SalesUnitQty
                End If
            Next
            Return 0.0
        End Function

        ''' <summary>
        ''' Tests bit bitNumber of value. Example: value 5 with bit 2 gives 5 And 4 = 4, so True.
        ''' Long.MinValue, the default read for a missing column, has none of bits 0 to 4 set.
        ''' </summary>
        Private Function GetBit(ByVal value As Long, ByVal bitNumber As Integer) As Boolean
            ' Math.Pow returns a Double, and CLng turns it into the mask. Example: value 18 with
            ' bit 1 gives 18 And 2 = 2, so True, while bit 0 gives 0, so False.
            Return (value And CLng(Math.Pow(2, bitNumber))) <> 0
        End Function

#Region " Property Definitions and Lookup Code "


        ''' <summary>
        ''' An unchanged value raises nothing. A change raises PropertyChanged and clears Items so
        ''' it is rebuilt.
        ''' </summary>
        Public Overridable Property EntityID() As Long
            Get
                Return Me._entityID
            End Get
            Set(ByVal Value As Long)
                ' Boxing a Long with CObj never yields Nothing, so only the Equals test decides
                ' whether the value changed.
                If CObj(Me._entityID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                        (CObj(Value) IsNot Nothing AndAlso Not Me._entityID.Equals(Value)) OrElse _
                        (CObj(Value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing) Then
                    Me._entityID = Value
                    Me._items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
        Public Overridable Property SalesItemID() As Long
            Get
                Return Me._salesItemID
            End Get
            Set(ByVal Value As Long)
                If CObj(Me._salesItemID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                        (CObj(Value) IsNot Nothing AndAlso Not Me._salesItemID.Equals(Value)) OrElse _
                        (CObj(Value) Is Nothing AndAlso CObj(Me._salesItemID) IsNot Nothing) Then
                    ' Changing SalesItemID changes which cache rows GetCacheForDate returns, and
                    ' which introduced item the SalesItem branches treat as the adjusted sales
                    ' item itself.
                    Me._salesItemID = Value
                    Me._items = Nothing
                    OnPropertyChanged("SalesItemID")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemID As Long
        Public Overridable Property ItemID() As Long
            Get
                Return Me._itemID
            End Get
            Set(ByVal Value As Long)
                If CObj(Me._itemID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                        (CObj(Value) IsNot Nothing AndAlso Not Me._itemID.Equals(Value)) OrElse _
                        (CObj(Value) Is Nothing AndAlso CObj(Me._itemID) IsNot Nothing) Then
                    ' Changing ItemID changes which inventory cache rows and InventoryQty ratios
                    ' the InventoryItem branches use.
                    Me._itemID = Value
                    Me._items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
        Public Overridable Property [Date]() As Date
            Get
                Return Me._date
            End Get
            Set(ByVal Value As Date)
                If CObj(Me._date) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                        (CObj(Value) IsNot Nothing AndAlso Not Me._date.Equals(Value)) OrElse _
                        (CObj(Value) Is Nothing AndAlso CObj(Me._date) IsNot Nothing) Then
                    ' Every cache lookup and every mirror-date offset is computed from Date, so
                    ' changing it moves all cached forecasts and actuals to the new day.
                    Me._date = Value
                    Me._items = Nothing
                    OnPropertyChanged("Date")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _date As Date
        Public Overridable Property StartDate() As Date
            Get
                Return Me._startDate
            End Get
            Set(ByVal Value As Date)
                If CObj(Me._startDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                        (CObj(Value) IsNot Nothing AndAlso Not Me._startDate.Equals(Value)) OrElse _
                        (CObj(Value) Is Nothing AndAlso CObj(Me._startDate) IsNot Nothing) Then
                    Me._startDate = Value
                    Me._items = Nothing
                    OnPropertyChanged("StartDate")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As Date
        Public Overridable Property EndDate() As Date
            Get
                Return Me._endDate
            End Get
            Set(ByVal Value As Date)
                If CObj(Me._endDate) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                        (CObj(Value) IsNot Nothing AndAlso Not Me._endDate.Equals(Value)) OrElse _
                        (CObj(Value) Is Nothing AndAlso CObj(Me._endDate) IsNot Nothing) Then
                    Me._endDate = Value
                    Me._items = Nothing
                    OnPropertyChanged("EndDate")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As Date
        Public Overridable Property IsCacheFinalScale() As Boolean
            Get
                Return Me._isCacheFinalScale
            End Get
            Set(ByVal Value As Boolean)
                If CObj(Me._isCacheFinalScale) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                        (CObj(Value) IsNot Nothing AndAlso Not Me._isCacheFinalScale.Equals(Value)) OrElse _
                        (CObj(Value) Is Nothing AndAlso CObj(Me._isCacheFinalScale) IsNot Nothing) Then
                    Me._isCacheFinalScale = Value
                    Me._items = Nothing
                    OnPropertyChanged("IsCacheFinalScale")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Starts as False, the same value the data constructors use when the column is missing.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isCacheFinalScale As Boolean = False
        Public Overridable Property PastAdjustmentsToReverse() As Long
            Get
                Return Me._pastAdjustmentsToReverse
            End Get
            Set(ByVal Value As Long)
                If CObj(Me._pastAdjustmentsToReverse) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                        (CObj(Value) IsNot Nothing AndAlso Not Me._pastAdjustmentsToReverse.Equals(Value)) OrElse _
                        (CObj(Value) Is Nothing AndAlso CObj(Me._pastAdjustmentsToReverse) IsNot Nothing) Then
                    ' Read as a bit mask by CalculateFinalPercentage, only when reversing; the
                    ' bits are listed in PastAdjustmentsToReverseBitNumber.
                    Me._pastAdjustmentsToReverse = Value
                    Me._items = Nothing
                    OnPropertyChanged("PastAdjustmentsToReverse")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pastAdjustmentsToReverse As Long

        ''' <summary>
        ''' Leaves every field at its default: ids 0, SelectionType and ContentType 0, and all lists
        ''' Nothing until they are read.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal entityID As Long, ByVal salesItemID As Long, ByVal itemID As Long, ByVal [date] As Date, ByVal startDate As Date, ByVal endDate As Date, ByVal isCacheFinalScale As Boolean, ByVal pastAdjustmentsToReverse As Long)
            ' Scalar-only overload: fields are set directly, so no PropertyChanged is raised and
            ' the lists stay unset until read.
            MyBase.New()
            Me._entityID = entityID
            Me._salesItemID = salesItemID
            Me._itemID = itemID
            Me._date = [date]
            Me._startDate = startDate
            Me._endDate = endDate
            Me._isCacheFinalScale = isCacheFinalScale
            Me._pastAdjustmentsToReverse = pastAdjustmentsToReverse
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' This overload closes the reader after reading.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Missing columns default to Long.MinValue or DATETIME_NULL.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            ' Only these eight columns are read. SelectionType, ContentType and all lists keep
            ' their defaults, so such an instance has no caches or adjustments until they are
            ' assigned.
            Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            Me._salesItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
            Me._itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
            Me._date = DataHelper.TryGetValueFromReader(Of Date)(reader, "Date", MxConstants.DATETIME_NULL)
            Me._startDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL)
            Me._endDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL)
            Me._isCacheFinalScale = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsCacheFinalScale", False)
            Me._pastAdjustmentsToReverse = DataHelper.TryGetValueFromReader(Of Long)(reader, "PastAdjustmentsToReverse", Long.MinValue)
            ' With closeAfterRead False the caller keeps the reader open, for example to read
            ' further rows.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            ' Same column names and missing-value defaults as the reader constructor.
            Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            Me._salesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
            Me._itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
            Me._date = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "Date", MxConstants.DATETIME_NULL)
            Me._startDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
            Me._endDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
            Me._isCacheFinalScale = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsCacheFinalScale", False)
            Me._pastAdjustmentsToReverse = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "PastAdjustmentsToReverse", Long.MinValue)
        End Sub

        Public Sub New(ByVal source As ForecastingAdjustmentInfo)
            MyBase.New()
            ' Assigning through the properties raises PropertyChanged for each value that differs
            ' from the fresh defaults. Lists, SelectionType and ContentType are not copied, unlike
            ' Clone.
            Me.EntityID = source.EntityID
            Me.SalesItemID = source.SalesItemID
            Me.ItemID = source.ItemID
            Me.Date = source.[Date]
            Me.StartDate = source.StartDate
            Me.EndDate = source.EndDate
            Me.IsCacheFinalScale = source.IsCacheFinalScale
            Me.PastAdjustmentsToReverse = source.PastAdjustmentsToReverse
        End Sub

        ''' <summary>
        ''' The dictionary is built on first access from the fields and cleared by any property
        ''' setter that changes a value.
        ''' </summary>
        <XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The dictionary holds boxed copies of the field values at build time. Constructor
                ' field writes happen before any build, and later changes through a setter clear
                ' it.
                If Me._items Is Nothing Then
                    Me._items = New Dictionary(Of String, Object)
                    Me._items.Add("EntityID", Me._entityID)
                    Me._items.Add("SalesItemID", Me._salesItemID)
                    Me._items.Add("ItemID", Me._itemID)
                    Me._items.Add("Date", Me._date)
                    Me._items.Add("StartDate", Me._startDate)
                    Me._items.Add("EndDate", Me._endDate)
                    Me._items.Add("IsCacheFinalScale", Me._isCacheFinalScale)
                    Me._items.Add("PastAdjustmentsToReverse", Me._pastAdjustmentsToReverse)
                End If
                Return Me._items
            End Get
        End Property
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' One shared instance is created lazily, so any change made to it is seen by every caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ForecastingAdjustmentInfo
            Get
                If ForecastingAdjustmentInfo._empty Is Nothing Then
                    ForecastingAdjustmentInfo._empty = New ForecastingAdjustmentInfo()
                    With ForecastingAdjustmentInfo._empty
                        ' Values are assigned through the setters and match the missing-column
                        ' defaults of the data constructors.
                        .EntityID = Long.MinValue
                        .SalesItemID = Long.MinValue
                        .ItemID = Long.MinValue
                        .Date = MxConstants.DATETIME_NULL
                        .StartDate = MxConstants.DATETIME_NULL
                        .EndDate = MxConstants.DATETIME_NULL
                        .IsCacheFinalScale = False
                        .PastAdjustmentsToReverse = Long.MinValue
                    End With
                End If
                Return ForecastingAdjustmentInfo._empty
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ForecastingAdjustmentInfo

        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfos As New PropertyInfoCollection()
            Dim entityType As Type = GetType(ForecastingAdjustmentInfo)
            ' Names must match the public property names exactly, and the order follows the Items
            ' dictionary.
            propertyInfos.Add(entityType.GetProperty("EntityID"))
            propertyInfos.Add(entityType.GetProperty("SalesItemID"))
            propertyInfos.Add(entityType.GetProperty("ItemID"))
            propertyInfos.Add(entityType.GetProperty("Date"))
            propertyInfos.Add(entityType.GetProperty("StartDate"))
            propertyInfos.Add(entityType.GetProperty("EndDate"))
            propertyInfos.Add(entityType.GetProperty("IsCacheFinalScale"))
            propertyInfos.Add(entityType.GetProperty("PastAdjustmentsToReverse"))
            Return propertyInfos
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Dim propertyInfos As New PropertyInfoCollection()
            Dim entityType As Type = GetType(ForecastingAdjustmentInfo)
            ' The reader subset leaves out StartDate, EndDate and IsCacheFinalScale.
            propertyInfos.Add(entityType.GetProperty("EntityID"))
            propertyInfos.Add(entityType.GetProperty("SalesItemID"))
            propertyInfos.Add(entityType.GetProperty("ItemID"))
            propertyInfos.Add(entityType.GetProperty("Date"))
            propertyInfos.Add(entityType.GetProperty("PastAdjustmentsToReverse"))
            Return propertyInfos
        End Function
#End Region

    End Class
End Namespace
