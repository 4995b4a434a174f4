Imports System.Configuration

Namespace Global.Brinofen.Configuration

    Public Class ConfigurationHelper

        ''' <summary>
        ''' The section of type T from the application's .config file. A section is named after its type, less
        ''' "ConfigurationSection" and with a small first letter: LabourConfigurationSection is read from &lt;labour&gt;,
        ''' IntervalRuleConfigurationSection from &lt;intervalRule&gt;. A section the file lacks gives an empty one.
        ''' </summary>
        Public Shared Function GetSection(Of T As {ConfigurationSection, New})() As T
            Dim name As String = GetType(T).Name
            If name.EndsWith("ConfigurationSection", StringComparison.Ordinal) Then name = name.Substring(0, name.Length - "ConfigurationSection".Length)
            name = Char.ToLowerInvariant(name(0)) & name.Substring(1)
            Dim section As T = TryCast(ConfigurationManager.GetSection(name), T)
            If section Is Nothing Then Return New T()
            Return section
        End Function

    End Class

End Namespace
