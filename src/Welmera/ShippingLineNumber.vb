' Maps one shipped item XML element, with item code, shipment line number, shipped quantity and
' unit price all as attributes.
Option Strict On
Option Explicit On
Imports System.Xml.Serialization


Namespace Welmera
<Serializable()> _
    <XmlRoot(ElementName:="item", IsNullable:=False)> _
    Public Class ShippingLineNumber

#Region "Properties"

    <XmlAttribute(AttributeName:="code")> _
    Public Property ItemCode() As String

    ''' <summary>
    ''' Kept as a String, so a value such as 007 keeps its leading zeros.
    ''' </summary>
    <XmlAttribute(AttributeName:="shipLineNo")> _
    Public Property LineNumber() As String

    <XmlAttribute(AttributeName:="shippedQty")> _
    Public Property Quantity() As Double

    <XmlAttribute(AttributeName:="unitPrice")> _
    Public Property Price() As Decimal

#End Region

#Region "Methods"

#End Region

End Class
End Namespace
