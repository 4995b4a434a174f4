Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' Reads the EnumDescription texts of the enum T.
    ''' </summary>
    Public Class EnumUtils(Of T)

        ''' <summary>
        ''' The EnumDescription text of the value; a member without one gives its name, a value that is no member its
        ''' number.
        ''' </summary>
        Public Shared Function GetDescription(ByVal value As T) As String
            Dim name As String = [Enum].GetName(GetType(T), value)
            If name Is Nothing Then Return [Enum].Format(GetType(T), value, "D")
            Dim description As EnumDescriptionAttribute = CType(Attribute.GetCustomAttribute(GetType(T).GetField(name), GetType(EnumDescriptionAttribute)), EnumDescriptionAttribute)
            If description Is Nothing Then Return name
            Return description.Description
        End Function

    End Class

End Namespace
