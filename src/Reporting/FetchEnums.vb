Imports RENVATEC.Utilities


Namespace Reporting

    ' Format URL used to display the dashboard.
    Public Enum DashboardDisplay
        ''' <summary>
        ''' Normal has no explicit value, so it is 0 and is the default.
        ''' </summary>
        <EnumDescription("Site content")> Normal
        <EnumDescription("New window")> NewWindow
        <EnumDescription("Fullscreen no menus")> FullScreenNoMenus
        <EnumDescription("New window no menus")> NewWindowNoMenus
    End Enum

    Public Enum TargetSourceMode
        Budget = 1 'synchronize with legacy Target enum
        Spread = 2
    End Enum

    Public Enum TimePeriodMode
        Actual = 1
        UpToDate = 2
    End Enum

    Public Enum SpeedOfServiceType
        Order = 0
        Pickup = 1
    End Enum

    ''' <summary>
    ''' News is 0, so an unset category shows as News.
    ''' </summary>
    Public Enum MessageCategory
        ' Type of message display above the store
        <EnumDescription("News")> News = 0 ' News - general interest
        <EnumDescription("Alert")> Alert ' Alert - scary type thing (increasing product price on 1/1/07)
        <EnumDescription("Action")> Action ' Action - we need you to do this (combine product220 & 221 on 1/1/07)
        ''' <summary>
        ''' None has no description and follows Action, so its value is 3.
        ''' </summary>
        None ' don't show it.
    End Enum

    Public Enum TimeUnit
        <EnumDescription("Hours")> Hour = 0
        <EnumDescription("Days")> Day
    End Enum

    Public Enum MessageVisibility
        <EnumDescription("Above Store")> AboveStore = 0
        <EnumDescription("In Store")> InStore
    End Enum

    Public Enum WidgetTemplateFilter
        All = 0
        FixedWidgets
        NonFixedWidgets
    End Enum
End Namespace
