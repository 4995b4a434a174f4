''' <summary>
''' None is zero; SearchTerm is 1 and Group is 2 by position.
''' </summary>
Public Enum FilterSettingsEnum
    None = 0
    SearchTerm
    Group 'entities for example
End Enum
