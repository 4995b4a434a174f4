' Holds a set of sales projections, with an optional adjustment group and a separate list of total
' projections, and runs operations over the whole set. CalculateAdjustedForecast stores the
' adjustment group and applies it to every projection and, on request, to the totals.
' GroupProjectionsByRuleInterval later reads that stored group to choose a bucket size for
' GroupProjections. Periods are treated as 15-minute slots: GroupProjections merges consecutive
' slots into larger ones, and FillInMissingPeriods sorts the list with one of its three comparers,
' then walks it against a grid of 96 slots per day and adds blank records for the gaps.
' CreateSpecialEvent turns the variances of the totals and of each projection into an adjustment
' type.
Imports System.Linq
Imports System.Runtime.CompilerServices
Imports Brinofen.BusinessObjects.Projections
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic

Namespace Projections
    <Serializable>
    Public Class SalesProjectionList
        Inherits List(Of SalesProjection)

#Region "Properties/Fields"
        Private _adjustmentGroup As ForecastingAdjustmentGroup
        ''' <summary>
        ''' Created on first read by TotalProjections, so the getter never returns Nothing, even
        ''' after Nothing has been assigned through the setter.
        ''' </summary>
        Private _totalProjections As List(Of SalesProjection)
#End Region


#Region "Inner Classes"

#End Region

        Public Property AdjustmentGroup As ForecastingAdjustmentGroup
            Get
                Return _adjustmentGroup
            End Get
            Set(ByVal value As ForecastingAdjustmentGroup)
                _adjustmentGroup = value
            End Set
        End Property

        Public Property TotalProjections() As List(Of SalesProjection)
            Get
                If _totalProjections Is Nothing Then
                    _totalProjections = New List(Of SalesProjection)()
                End If

                Return _totalProjections
            End Get
            Set(ByVal value As List(Of SalesProjection))
                _totalProjections = value
            End Set
        End Property

#Region "Sub Routines"

        Public Sub SetCalendarDateTime(ByVal openTime As Date, ByVal closeTime As Date, ByVal tradingDate As Date)

            For Each projection As SalesProjection In Me
                projection.SetCalendarDateTime(openTime, closeTime, tradingDate)
            Next

        End Sub

        ''' <summary>
        ''' Applies the specified adjustments to each forecast and calculates the result
        ''' </summary>
        ''' <param name="adjustments"></param>
        ''' <remarks></remarks>
        Public Sub CalculateAdjustedForecast(ByVal adjustments As ForecastingAdjustmentGroup, Optional ByVal calculateTotal As Boolean = False, Optional ByVal salesSummaryProjection As SalesProjection = Nothing)
            ' Stored before the loop so GroupProjectionsByRuleInterval can use the same group
            ' later. A Nothing group fails on the first projection or total that is processed, but
            ' an empty list with no totals passes through without error.
            AdjustmentGroup = adjustments

            ' Calculate adjusted forecast
            For Each projection In Me

                ' Every projection gets the regular pass with the summary projection. SalesSummary
                ' projections then get a second pass with True and no summary projection.
                AdjustmentGroup.CalculateAdjustedForecast(projection, False, salesSummaryProjection)

                If projection.ContentType = ProjectionContentType.SalesSummary Then
                    AdjustmentGroup.CalculateAdjustedForecast(projection, True, Nothing)
                End If

            Next

            ' Calculate adjusted total forecast
            If calculateTotal AndAlso TotalProjections IsNot Nothing AndAlso TotalProjections.Count > 0 Then

                ' Totals are processed only when calculateTotal is True and at least one total
                ' exists, and they follow the same two-pass rule as the main list.
                For Each projection In TotalProjections

                    AdjustmentGroup.CalculateAdjustedForecast(projection, False, salesSummaryProjection)

                    If projection.ContentType = ProjectionContentType.SalesSummary Then
                        AdjustmentGroup.CalculateAdjustedForecast(projection, True, Nothing)
                    End If

                Next

            End If

        End Sub

        ''' <summary>
        ''' Adds one projection per item and copies the time, entity and content fields from the
        ''' first projection, so every injected entry lands in that single template period. With an
        ''' empty list nothing is added. New entries go to the end of the list with SalesItemID 0,
        ''' so sort afterwards if order matters. Fields not set here, such as Adjustment, stay as a
        ''' new SalesProjection has them.
        ''' </summary>
        Public Sub InjectItemProjection(ByVal itemsToInject As IEnumerable(Of Item))

            ' Get first projection as it will be used as a template
            Dim templateProjection = Me.FirstOrDefault()

            If templateProjection IsNot Nothing Then
                For Each itemToInject In itemsToInject
                    Dim injectedProjection As New SalesProjection()
                    injectedProjection.CalendarDateTime = templateProjection.CalendarDateTime
                    injectedProjection.ContentType = templateProjection.ContentType
                    injectedProjection.CoverType = templateProjection.CoverType
                    injectedProjection.EndDate = templateProjection.EndDate
                    injectedProjection.EntityID = templateProjection.EntityID
                    injectedProjection.IntervalNumber = templateProjection.IntervalNumber
                    injectedProjection.ItemCode = itemToInject.ItemCode
                    injectedProjection.ItemDescription = itemToInject.Description
                    injectedProjection.ItemID = itemToInject.ItemID
                    injectedProjection.MinuteStart = templateProjection.MinuteStart
                    injectedProjection.SalesItemDescription = Nothing
                    injectedProjection.SalesItemID = 0
                    injectedProjection.StartDate = templateProjection.StartDate
                    injectedProjection.TimeFormat = templateProjection.TimeFormat
                    injectedProjection.TradingDate = templateProjection.TradingDate
                    Me.Add(injectedProjection)
                Next
            End If

        End Sub

#End Region

#Region "Functions"

        ''' <summary>
        ''' The SalesProjection copy constructor is followed by explicit assignment of the listed
        ''' properties, so those values come from sp whatever that constructor copies.
        ''' AdjustmentGroup and TotalProjections are not carried over to the new list.
        ''' </summary>
        Public Function Copy() As SalesProjectionList
            Dim newList As New SalesProjectionList
            For Each sp In Me
                Dim cp As New SalesProjection(sp)
                cp.CalendarDateTime = sp.CalendarDateTime
                cp.ContentType = sp.ContentType
                cp.CoverType = sp.CoverType
                cp.EndDate = sp.EndDate
                cp.EntityID = sp.EntityID
                cp.IntervalNumber = sp.IntervalNumber
                cp.ItemCode = sp.ItemCode
                cp.ItemDescription = sp.ItemDescription
                cp.ItemID = sp.ItemID
                cp.MinuteStart = sp.MinuteStart
                cp.SalesItemDescription = sp.SalesItemDescription
                cp.SalesItemID = sp.SalesItemID
                cp.StartDate = sp.StartDate
                cp.TimeFormat = sp.TimeFormat
                cp.TradingDate = sp.TradingDate
                newList.Add(cp)
            Next
            Return newList
        End Function

        ''' <summary>
        ''' Returns Nothing unless the first total projection is a SalesSummary. The event takes its
        ''' entity, whole-day scale and date from that total. One period per projection in this
        ''' list, holding its MinuteStart with its variance as the scale, is added only when the
        ''' total's StartDate is before today's local date. Otherwise Periods is an empty list.
        ''' </summary>
        Public Function CreateSpecialEvent(ByVal specialEventName As String, ByVal forecastAdjustmentTypeId As Integer) As ForecastingAdjustmentType

            If TotalProjections.Count = 0 OrElse TotalProjections(0).ContentType <> ProjectionContentType.SalesSummary Then

                Return Nothing

            Else

                Dim specialEvent As New ForecastingAdjustmentType()
                Dim specialEventPeriodList As New ForecastingAdjustmentTypePeriodList()
                specialEvent.ForecastAdjustmentTypeID = forecastAdjustmentTypeId
                specialEvent.Name = specialEventName
                specialEvent.EntityID = TotalProjections(0).EntityID
                specialEvent.WholeDayScale = TotalProjections(0).VarianceActualToForecastAmount
                specialEvent.CreateOnDate = TotalProjections(0).StartDate

                If TotalProjections(0).ContentType = ProjectionContentType.SalesSummary Then

                    If TotalProjections(0).StartDate < Date.Now.Date Then

                        For Each projection In Me
                            Dim period As ForecastingAdjustmentTypePeriod = New ForecastingAdjustmentTypePeriod()
                            period.MinuteStart = projection.MinuteStart
                            period.Scale = projection.VarianceActualToForecastAmount
                            specialEventPeriodList.Add(period)
                        Next

                    End If

                End If

                specialEvent.Periods = specialEventPeriodList
                Return specialEvent

            End If

        End Function

        ''' <summary>
        ''' An interval of 15 returns this same list, not a copy, so later changes to the result
        ''' change this list too. Other intervals are divided by 15 and rounded by CInt to the
        ''' nearest whole number: 60 gives 4, 20 gives 1 and 23 gives 2. Any interval from 8 to 1447
        ''' stays within 1 to 96, and anything outside that range throws.
        ''' </summary>
        Public Function GroupProjections(ByVal interval As Integer) As SalesProjectionList

            If interval = 15 Then
                Return Me
            End If

            Dim groupIncrement As Integer = CInt(interval / 15)
            If groupIncrement > 96 OrElse groupIncrement < 1 Then
                Throw New System.Exception("Invalid rule interval setting. Interval = " & interval)
            End If

            ' ''''''''''''''''''''''''''''''''''''''''
            ' Group Snapshot Forecasts
            ' ''''''''''''''''''''''''''''''''''''''''
            Dim groupedProjections = New SalesProjectionList()

            ' The loop bound divides as Double, so a remainder adds one more, shorter group. For
            ' example, 10 projections with an increment of 4 give groups of 4, 4 and 2. An empty
            ' list yields an empty result.
            Dim groupCount As Integer = 0
            '''' How many groups are needed?
            While groupCount < Me.Count / groupIncrement

                ' Groups are cut by position, not by MinuteStart, so the list must already be in
                ' period order without gaps for each group to cover one time span. Header fields
                ' come from the group's first member.
                Dim startIndex As Integer = (groupCount * groupIncrement)
                Dim forecastSnapshotGroup As New SalesProjection()

                ' Carry Minute Start associated with this group
                forecastSnapshotGroup.EntityID = Me(startIndex).EntityID
                forecastSnapshotGroup.TradingDate = Me(startIndex).TradingDate
                forecastSnapshotGroup.CalendarDateTime = Me(startIndex).CalendarDateTime
                forecastSnapshotGroup.SalesItemID = Me(startIndex).SalesItemID
                forecastSnapshotGroup.ItemID = Me(startIndex).ItemID
                forecastSnapshotGroup.MinuteStart = Me(startIndex).MinuteStart
                forecastSnapshotGroup.Adjustment = Me(startIndex).Adjustment

                ' Add Projections to current group
                For index As Integer = 0 To (groupIncrement - 1)
                    If startIndex + index < Me.Count Then
                        ' Members are passed to the group projection's own Add method. The guard
                        ' keeps the last, shorter group from indexing past the end of the list.
                        forecastSnapshotGroup.Add(Me(startIndex + index))
                    End If
                Next

                groupedProjections.Add(forecastSnapshotGroup)

                groupCount += 1

            End While
            Return groupedProjections

        End Function

        ''' <summary>
        ''' Uses the first entity rule's interval when a group has been stored, and that group then
        ''' needs at least one rule. Without a group, the 15-minute case returns this list itself.
        ''' </summary>
        Public Function GroupProjectionsByRuleInterval() As SalesProjectionList

            If Me.AdjustmentGroup IsNot Nothing Then
                Return Me.GroupProjections(Me.AdjustmentGroup.EntityRules(0).Interval)
            End If

            Return Me.GroupProjections(15)

        End Function

        Public Sub SortByTradingDateItemCodePeriod()

            ' AddressOf resolves to the private Function overload because only that overload
            ' matches Comparison(Of SalesProjection). List.Sort is not stable, so projections that
            ' are equal on all three keys may change their relative order.
            Me.Sort(AddressOf SortByTradingDateItemCodePeriod)

        End Sub

        ''' <summary>
        ''' Orders by trading date, then by SortableItemCode using culture-sensitive String.Compare,
        ''' then by the full CalendarDateTime as the period key.
        ''' </summary>
        Private Function SortByTradingDateItemCodePeriod(ByVal x As SalesProjection, ByVal y As SalesProjection) As Integer

            Dim temp As Integer = DateTime.Compare(x.TradingDate, y.TradingDate)
            If (temp <> 0) Then
                Return temp
            End If

            temp = [String].Compare(x.SortableItemCode, y.SortableItemCode)
            If (temp <> 0) Then
                Return temp
            End If

            Return DateTime.Compare(x.CalendarDateTime, y.CalendarDateTime)

        End Function

        Public Sub SortByCalendarDateItemCodePeriod()

            Me.Sort(AddressOf SortByCalendarDateItemCodePeriod)

        End Sub

        ''' <summary>
        ''' Same as the trading-date order, except the first key is the date part of
        ''' CalendarDateTime. Projections are therefore grouped by calendar day even when their
        ''' TradingDate differs.
        ''' </summary>
        Private Function SortByCalendarDateItemCodePeriod(ByVal x As SalesProjection, ByVal y As SalesProjection) As Integer

            Dim temp As Integer = DateTime.Compare(x.CalendarDateTime.Date, y.CalendarDateTime.Date)
            If (temp <> 0) Then
                Return temp
            End If

            temp = [String].Compare(x.SortableItemCode, y.SortableItemCode)
            If (temp <> 0) Then
                Return temp
            End If

            Return DateTime.Compare(x.CalendarDateTime, y.CalendarDateTime)

        End Function

        Public Sub SortByItemCodeTradingDateMinuteStart()

            Me.Sort(AddressOf SortByItemCodeTradingDateMinuteStart)

        End Sub

        ''' <summary>
        ''' Nothing entries sort last, and a Nothing ItemCode compares as an empty string, so it
        ''' sorts before non-empty codes. TradingDate is compared by date only, and MinuteStart
        ''' decides the order within a day, which matches the slot walk in FillInMissingPeriods.
        ''' </summary>
        Private Function SortByItemCodeTradingDateMinuteStart(ByVal x As SalesProjection, ByVal y As SalesProjection) As Integer

            If x Is Nothing AndAlso y Is Nothing Then
                Return 0
            End If
            If x Is Nothing Then
                Return 1
            End If
            If y Is Nothing Then
                Return -1
            End If

            Dim temp As Integer = [String].Compare(If(x.ItemCode, ""), If(y.ItemCode, ""))
            If temp <> 0 Then
                Return temp
            End If

            temp = DateTime.Compare(x.TradingDate.Date, y.TradingDate.Date)
            If temp <> 0 Then
                Return temp
            End If

            If x.MinuteStart < y.MinuteStart Then
                Return -1
            End If

            If x.MinuteStart > y.MinuteStart Then
                Return 1
            End If

            Return 0
        End Function

        ''' <summary>
        ''' Fill in any missing periods on the list of sales projections, so there is a period for each 15 minute period for each item for every trading day between
        ''' the specified start date and the specified end date.
        ''' </summary>
        Public Function FillInMissingPeriods(entityId As Long, ByVal startDate As Date, ByVal endDate As Date, ByVal contentType As ProjectionContentType) As SalesProjectionList

            ' Set the sort order.
            Me.SortByItemCodeTradingDateMinuteStart()

            ' The sort above reorders this list in place, and the cursor below depends on that
            ' order. This map links each distinct ItemID to the ItemCode of its first record. A
            ' SalesSummary request on an empty list uses one placeholder item 0 so a grid is still
            ' produced, while any other content type on an empty list yields an empty result.
            Dim items As New Dictionary(Of Long, String)
            ' Grab the records to use from the current list, or create some dummy records if requested (for the Total Projection List)
            If contentType = ProjectionContentType.SalesSummary AndAlso Me.Count = 0 Then

                items.Add(0, "")

            Else

                For Each i In Me
                    If Not items.ContainsKey(i.ItemID) Then
                        items.Add(i.ItemID, i.ItemCode)
                    End If
                Next

            End If

            Dim newList = New SalesProjectionList()
            ' Cursor into the sorted list. It advances only when the record under it exactly
            ' matches the slot being built, so records are consumed strictly in slot order.
            Dim fileIndex As Integer = 0

            ' For each item, every day from startDate through endDate inclusive gets 96 slots at
            ' MinuteStart 0, 15, up to 1425. A two-day range therefore produces 192 entries per
            ' item, taken from the list where present and created otherwise.
            For Each itemId In items.Keys

                Dim tradingDate As Date = startDate
                While tradingDate < endDate.AddDays(1)

                    For minuteStart As Int16 = 0 To 95

                        ' A match needs the same ItemID, an exactly equal TradingDate including
                        ' any time part, and a MinuteStart equal to the slot. A record that fits
                        ' no upcoming slot, such as one dated before startDate, a duplicate or one
                        ' off the 15-minute grid, stays under the cursor, so every later slot in
                        ' the result gets a new record.
                        If fileIndex <= Me.Count - 1 AndAlso
                            Me(fileIndex).ItemID = itemId AndAlso
                            Me(fileIndex).TradingDate = tradingDate AndAlso
                            Me(fileIndex).MinuteStart = minuteStart * 15 Then

                            ' We have the needed record in the current list, so just add it to the new list.
                            newList.Add(Me(fileIndex))
                            fileIndex += 1

                        Else

                            ' We need to insert a new dummy record.
                            Dim missingSalesProjection As New SalesProjection()
                            ' Blank records carry only the entity, item, trading date and slot.
                            ' CalendarDateTime and the forecast values stay as a new
                            ' SalesProjection has them.
                            missingSalesProjection.EntityID = entityId
                            missingSalesProjection.ItemID = itemId
                            missingSalesProjection.ItemCode = items(itemId)
                            missingSalesProjection.TradingDate = tradingDate
                            missingSalesProjection.MinuteStart = minuteStart * 15
                            newList.Add(missingSalesProjection)

                        End If

                    Next

                    tradingDate = tradingDate.AddDays(1)
                End While
            Next

            ' The result is a new list without AdjustmentGroup or TotalProjections. This list is
            ' left sorted but otherwise unchanged.
            Return newList

        End Function

#End Region


#Region "Constructors"

        Public Sub New()
            MyBase.New()

        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of SalesProjection))
            MyBase.New(collection)

        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)

        End Sub

        ''' <summary>
        ''' Each row is built with closeAfterRead False so the reader stays open through the loop.
        ''' The Finally block closes it only when asked and not already closed, even if a row
        ''' throws.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                While reader.Read()
                    Me.Add(New SalesProjection(reader, False))
                End While
            Finally
                If Not reader.IsClosed AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try
        End Sub

        Public Sub New(ByVal table As DataTable)
            MyBase.New()
            For Each row As DataRow In table.Rows
                Me.Add(New SalesProjection(row))
            Next

        End Sub

#End Region

#Region "Adapters"


#End Region

#Region "ToBaseList"

        ''' <summary>
        ''' ToArray copies references, so the base list holds the same projection objects.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

#End Region


#Region "Reader"

        Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesProjection)
            Return New MxBusinessObjectDataReader(Of SalesProjection)(Me, SalesProjection.ReaderPropertyInformation())

        End Function

#End Region


    End Class

End Namespace
