' Lists configuration value kinds, numbered in steps of ten from String at 10 to MultiSelect at
' 60.
Imports RENVATEC.Utilities
Public Enum ConfigurationTypeEnum
    [String] = 10
    Number = 20
    [Date] = 30
    SingleSelect = 40
    [Boolean] = 50
    MultiSelect = 60
End Enum
