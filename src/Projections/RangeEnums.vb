'Enumerations


Imports RENVATEC.Utilities


Namespace Projections

    ''' <summary>
    '''     Defines the categories of a projection Adjustment.
    ''' </summary>
    Public Enum AdjustmentCategoryType
        ''' <summary>
        ''' Scale is 1 but reads Percentage Adjustment, and IntroduceItem reads Promotion
        ''' Adjustment, so names and texts differ; values run to IntroduceItemImpact at 6.
        ''' </summary>
        <EnumDescription("Percentage Adjustment")> Scale = 1
        <EnumDescription("Fixed Adjustment")> Fixed
        <EnumDescription("Special Event Adjustment")> SpecialEvent
        <EnumDescription("Promotion Adjustment")> IntroduceItem
        <EnumDescription("Override Adjustment")> Override
        <EnumDescription("Promotion Cannibalisation")> IntroduceItemImpact
    End Enum

    ''' <summary>
    '''     Identifies the different forecast measure types.
    ''' </summary>
    Public Enum ForecastMeasures
        ''' <summary>
        ''' The first two descriptions have an Adjusted prefix the member names lack; values run
        ''' from 1 to ServiceType at 10.
        ''' </summary>
        <EnumDescription("AdjustedForecastAmount")> ForecastAmount = 1
        <EnumDescription("AdjustedForecastTransaction")> ForecastTransaction
        <EnumDescription("ForecastQuantity")> ForecastQuantity
        <EnumDescription("ActualAmount")> ActualAmount
        <EnumDescription("ActualTransaction")> ActualTransaction
        <EnumDescription("ActualQuantity")> ActualQuantity
        <EnumDescription("LastYearAmount")> LastYearAmount
        <EnumDescription("LastYearTransaction")> LastYearTransaction
        <EnumDescription("LastYearQuantity")> LastYearQuantity
        <EnumDescription("ServiceType")> ServiceType
    End Enum

    ''' <summary>
    ''' Starts at 1, so 0 is not a defined content type.
    ''' </summary>
    Public Enum ProjectionContentType
        SalesSummary = 1
        SalesItem
        InventoryItem
    End Enum

    ''' <summary>
    ''' Also starts at 1, leaving the default 0 undefined.
    ''' </summary>
    Public Enum ProjectionCoverType
        DateRange = 1
        Day
        SmallestDayInterval
        DayInterval
    End Enum

    ''' <summary>
    ''' SingleAdjustment is 0, so it is the default value.
    ''' </summary>
    Public Enum ForecastingAdjustmentModeType
        SingleAdjustment = 0
        MultiAdjustments
    End Enum

End Namespace
