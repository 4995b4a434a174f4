''' <summary>
''' Translation choice with implicit values: None 0, Title 1 and Code 2.
''' </summary>
Public Enum PollPosTranslateUsing3Enum
    None
    Title
    Code
End Enum
