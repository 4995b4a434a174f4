' Defines a two-value Short status enum, each value tagged with a display description.
Imports RENVATEC.Utilities

Public Class ProductLiveStatus
    Enum PLStatusEnum As Short

        <EnumDescription("Inactive")> _
        InActive = 0

        <EnumDescription("Active")> _
        Active = 1
    End Enum
End Class
