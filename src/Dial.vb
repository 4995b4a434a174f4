' Holds one gauge needle value as XML attributes, with a 32-hex-digit id made from a new Guid on
' construction.
Imports System.Xml.Serialization

<Serializable()> _
Public Class Dial
    <XmlAttribute("value")> _
    Public Value As Single
    <XmlAttribute("id")> _
    Public Id As String

    Public Sub New()
        Id = Guid.NewGuid.ToString.Replace("-", "")
    End Sub
End Class
