' Represents one coloured band of a gauge scale from minValue to maxValue. Its Color is written to
' XML as a #rrggbb code attribute through ColorSer.
Imports System.Xml.Serialization
Imports System.Drawing

<Serializable()> _
Public Class Range
    <XmlAttribute("minValue")> _
    Public RangeStart As Single
    <XmlAttribute("maxValue")> _
    Public RangeEnd As Single
    <XmlIgnore()> _
    Public Color As Color

    Public Sub New()

    End Sub

    <XmlAttribute("code")> _
    Public Property ColorSer As String
        Get
            ' Uses FusionGadget's hex format, so alpha is lost when the colour goes through XML.
            Return FusionGadget.ColorToHexString(Color)
        End Get
        Set(ByVal value As String)
            Color = ColorTranslator.FromHtml(value)
        End Set
    End Property
End Class
