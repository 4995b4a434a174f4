''' <summary>
''' Card-usage modes numbered from 1, and a Short-backed menu visibility that defaults to Always.
''' </summary>
Public Enum MultiCardUsage
    MultipleRegistered = 1
    MultipleRegisteredSingleLive = 2
    SingleRegistered = 3
End Enum

Public Enum MenuCustomItemVisibility As Short
    Always = 0
    DesktopOnly = 1
    MobileOnly = 2
End Enum
