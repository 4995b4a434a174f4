' Builds or parses a markerRequest XML message that holds an operation name and an arguments
' element. One constructor creates an empty skeleton. The other loads text and rejects it unless
' both parts exist and the name matches an OperationType member. Both keep references to the name
' attribute and the arguments node, which Operation and the argument methods read and write in
' place.
Imports System.Text
Imports System.Xml

Public Class MarkerRequestDocument
Inherits XmlDocument

    Public Enum OperationType
        GetData = 0
        UpdateData = 1
    End Enum

    Private _argumentsNode As XmlNode
    Private _operationNameAttribute As XmlAttribute

    Public Sub New()
MyBase.New()

        Me.AppendChild(CreateXmlDeclaration("1.0", Encoding.UTF8.WebName, "yes"))

        Dim markerRequest As XmlNode = Me.AppendChild(CreateElement("markerRequest"))
        Dim operation As XmlNode = markerRequest.AppendChild(CreateElement("operation"))
        _operationNameAttribute = CreateAttribute("name")
        operation.Attributes.Append(_operationNameAttribute)

        _argumentsNode = markerRequest.AppendChild(CreateElement("arguments"))
    End Sub

    Public Sub New(ByVal xml As String)
        MyBase.New()

        Try
            ' Clearing the resolver stops LoadXml from fetching external resources the text refers
            ' to.
            Me.XmlResolver = Nothing
            MyBase.LoadXml(xml)

            Dim nodes As XmlNodeList = Me.GetElementsByTagName("operation")
            If nodes.Item(0) Is Nothing Then
                Throw New ArgumentException("Invalid xml for MarkerRequest, missing operation")
            Else
                _operationNameAttribute = nodes.Item(0).Attributes("name")
                ' IsDefined with a string checks member names case-sensitively: "UpdateData"
                ' passes, while "updatedata" or "1" throws.
                If _operationNameAttribute Is Nothing OrElse [Enum].IsDefined(GetType(OperationType), _operationNameAttribute.Value) = False Then
                    Throw New ArgumentException("Invalid xml for MarkerRequest, missing or invalid operation name")
                End If
            End If

            _argumentsNode = Me.GetElementsByTagName("arguments").Item(0)
            If _argumentsNode Is Nothing Then
                Throw New ArgumentException("Invalid xml for MarkerRequest, missing arguments")
            End If

        Catch ex As XmlException
            ' Only XmlException is wrapped; the ArgumentExceptions raised above pass through as
            ' thrown.
            Throw New ArgumentException("Invalid xml for MarkerRequest " & ex.Message)
        End Try
    End Sub

    Public Property Operation() As OperationType
        Get
            ' A new skeleton has an empty name, so Enum.Parse throws here until Operation has been
            ' set.
            Return [Enum].Parse(GetType(OperationType), _operationNameAttribute.Value)
        End Get
        Set(ByVal value As OperationType)
            _operationNameAttribute.Value = value.ToString()
        End Set
    End Property

    Public Function AddArgument(ByVal nodeName As String) As XmlNode
Return _argumentsNode.AppendChild(CreateElement(nodeName))
End Function

    Public Sub AddSingleArgument(ByVal name As String, ByVal node As XmlNode)
        ' The named element must already exist under arguments, for example one created by
        ' AddArgument. Otherwise newNode is Nothing and AppendChild throws.
        Dim newNode As XmlNode = _argumentsNode.SelectSingleNode(name)
        newNode.AppendChild(node)
    End Sub

    Public Function GetArgument(ByVal nodeName As String) As XmlNode
Return _argumentsNode.SelectSingleNode(nodeName)
End Function

End Class
