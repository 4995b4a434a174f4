' Maps one order XML element, carrying the order number and a Success or Fail status, both as
' attributes.
Option Strict On
Option Explicit On
Imports System.Xml.Serialization


Namespace Welmera
<Serializable()> _
    <XmlRoot(ElementName:="order", IsNullable:=False)> _
    Public Class OrderSyncStatus

#Region "Declarations"
	<XmlType(TypeName:="status")> _
	Public Enum Status
		<XmlEnum("Success")>
		Success

		<XmlEnum("Fail")>
		Fail
    End Enum
#End Region

#Region "Properties"

    <XmlAttribute(AttributeName:="number")> _
    Public Property OrderNumber() As String

    ''' <summary>
    ''' A new instance reports Success, the enum's first member, until SyncStatus is set.
    ''' </summary>
    <XmlAttribute(AttributeName:="syncStatus")> _
    Public Property SyncStatus() As Status

#End Region

#Region "Methods"

#End Region

End Class
End Namespace
