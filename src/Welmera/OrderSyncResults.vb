' Maps the syncOrders XML root to a list of OrderSyncStatus entries, each written as a repeated
' order element with no wrapper, and exposes the matching schema text from resources.
Option Strict On
Option Explicit On
Imports System.Xml.Serialization


Namespace Welmera
<Serializable()> _
    <XmlRoot(ElementName:="syncOrders", IsNullable:=False)> _
    Public Class OrderSyncResults

#Region "Properties"

    <XmlElement(ElementName:="order", IsNullable:=False)> _
    Public Property OrderSyncStatusList() As List(Of OrderSyncStatus)

    <XmlIgnore()> _
    Public Shared ReadOnly Property Schema() As String
        Get
            Return My.Resources.WelmeraOrderSyncStatusSchema
        End Get
    End Property

#End Region

#Region "Methods"

#End Region

End Class
End Namespace
