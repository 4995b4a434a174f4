' Defines numbered message codes, each carrying a readable text through its EnumDescription
' attribute.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Public Class IntouchEnums

#Region "ENUM"
        Public Enum IntouchMessages
            <EnumDescription("Files missing for pricing area")> FilesMissing = 0
            <EnumDescription("Directory does not exist")> DirectoryNotExists = 1
        End Enum
#End Region


End Class
