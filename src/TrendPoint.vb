' Marks a point on the gauge at Value with display text, serialized as XML attributes. The font
' colour and show-on-top flag are stored as typed values and converted through ...Ser properties
' to a #rrggbb string and to a 1 or 0 byte.
Imports System.Xml.Serialization
Imports System.Drawing

<Serializable()> _
Public Class TrendPoint

    <XmlAttribute("value")> _
    Public Value As Single
    <XmlAttribute("displayValue")> _
    Public Description As String
    <XmlIgnore()> _
    Public FontColor As Color
    Private _showOnTop As Boolean
    Public Sub New()

    End Sub

    <XmlAttribute("showOnTop")> _
    Public Property ShowOnTopSer As Byte
        Get
            ' IIf returns Object, and CByte converts it to 1 or 0.
            Return CByte(IIf(ShowOnTop, 1, 0))
        End Get
        Set(ByVal value As Byte)
            ' Only 1 sets the flag. Any other byte, e.g. 2, reads as false.
            ShowOnTop = (value = 1)
        End Set
    End Property
    <XmlIgnore()> _
    Public Property ShowOnTop As Boolean
        Get
            Return _showOnTop
        End Get
        Set(ByVal value As Boolean)
            _showOnTop = value
        End Set
    End Property

    <XmlAttribute("fontcolor")> _
    Public Property FontColorSer As String
        Get
            ' Alpha is dropped here, so FontColor comes back opaque after a round trip.
            Return FusionGadget.ColorToHexString(FontColor)
        End Get
        Set(ByVal value As String)
            FontColor = ColorTranslator.FromHtml(value)
        End Set
    End Property
 
End Class
