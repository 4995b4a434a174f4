' Sealed container for nested enums; other files add further enums through Partial declarations of
' it.
Imports RENVATEC.Utilities

Public NotInheritable Class MxEnums

    Public Sub New()
    End Sub


#Region "ZoneType"

    Public Enum ZoneType
        <EnumDescription("Recipe")> _
        Recipe = 0
    End Enum

#End Region

End Class
