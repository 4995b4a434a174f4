' Process states are Pending 0, InProgress 1 and Error 3; no member takes 2.
Namespace Enums
Public Enum ProcessStatus
    Pending = 0
    InProgress = 1
    [Error] = 3
End Enum
End Namespace
