' Describes one gauge alert as XML attributes: a value band from minValue to maxValue, a parameter
' string, and an action enum that is written and read as text through ActionSer.
Imports System.Xml.Serialization

<Serializable()> _
Public Class Alert
    <XmlAttribute("minValue")> _
    Public MinValue As Single
    <XmlAttribute("maxValue")> _
    Public MaxValue As Single
    <XmlAttribute("param")> _
    Public Param As String
    <XmlIgnore()> _
    Public Action As AlertAction

    Public Sub New()

    End Sub

    <XmlAttribute("action")> _
    Public Property ActionSer As String
        Get
            Dim result As String = Action.ToString
            ' Lowercases only the first character of the enum name and keeps the rest as it is.
            result = result(0).ToString.ToLower + result.Substring(1, result.Length - 1)
            Return result
        End Get
        Set(ByVal value As String)
            Try
                ' Parsing ignores case, so the lowercased name from the getter reads back. Text
                ' that does not parse is swallowed and leaves Action unchanged.
                Action = CType([Enum].Parse(GetType(AlertAction), value, True), AlertAction)
            Catch
            End Try
        End Set
    End Property
 
End Class
