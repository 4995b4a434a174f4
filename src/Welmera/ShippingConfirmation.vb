' Maps a shippingConfirmation XML element: order, delivery and shipment identifiers plus the
' multiple-shipment flag as attributes, and a single details child holding the shipped lines.
Option Strict On
Option Explicit On
Imports System.Xml.Serialization


Namespace Welmera
<Serializable()> _
    <XmlRoot(ElementName:="shippingConfirmation", IsNullable:=False)> _
    Public Class ShippingConfirmation

#Region "Properties"

    <XmlAttribute(AttributeName:="orderNumber")> _
    Public Property OrderNumber() As String

    ''' <summary>
    ''' The XML attribute is named deliverDate while the property is DeliveryDate; XmlSerializer
    ''' writes this Date in xs:dateTime form.
    ''' </summary>
    <XmlAttribute(AttributeName:="deliverDate")> _
    Public Property DeliveryDate() As Date

    <XmlAttribute(AttributeName:="shipNo")> _
    Public Property ShipmentNumber() As String

    <XmlAttribute(AttributeName:="isMultipleShip")> _
    Public Property IsMultipleShip() As Boolean

    <XmlElement(ElementName:="details", IsNullable:=False)> _
    Public Property Details() As ShippingDetails

    <XmlIgnore()> _
    Public Shared ReadOnly Property Schema() As String
        Get
            Return My.Resources.WelmeraShippingConfirmationSchema
        End Get
    End Property

#End Region

#Region "Methods"

#End Region

End Class
End Namespace
