' Wraps the shipped lines so each ShippingLineNumber appears as a repeated item element inside
' details.
Option Strict On
Option Explicit On
Imports System.Xml.Serialization


Namespace Welmera
<Serializable()> _
    <XmlRoot(ElementName:="details", IsNullable:=False)> _
    Public Class ShippingDetails

#Region "Properties"

    <XmlElement(ElementName:="item", IsNullable:=False)> _
    Public Property Items() As List(Of ShippingLineNumber)

#End Region

#Region "Methods"

#End Region

End Class
End Namespace
