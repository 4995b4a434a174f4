' Builds a markerResponse XML message with a result element and a return element. The result
' element carries success and message attributes, which the properties read and write in place.
' Callers fill the return element with child nodes through AddReturn.
Imports System.Text
Imports System.Xml

Public Class MarkerResponseDocument
    Inherits XmlDocument

    Private _returnNode As XmlNode
    Private _successAttribute As XmlAttribute
    Private _messageAttribute As XmlAttribute

    Public Sub New()
        MyBase.New()

        Me.AppendChild(CreateXmlDeclaration("1.0", Encoding.UTF8.WebName, "yes"))

        Dim markerResponse As XmlNode = Me.AppendChild(CreateElement("markerResponse"))
        Dim result As XmlNode = markerResponse.AppendChild(CreateElement("result"))
        _successAttribute = CreateAttribute("success")
        result.Attributes.Append(_successAttribute)
        _messageAttribute = CreateAttribute("message")
        result.Attributes.Append(_messageAttribute)

        _returnNode = markerResponse.AppendChild(CreateElement("return"))
    End Sub

    Public Function AddReturn(ByVal nodeName As String) As XmlNode
Return _returnNode.AppendChild(CreateElement(nodeName))
End Function

    Public Property Success() As Boolean
        Get
            ' Boolean.ToString writes "True" or "False", hence the lower-cased compare. Before any
            ' set the attribute is empty, so this returns False.
            Return _successAttribute.Value.ToLower() = "true"
        End Get
        Set(ByVal value As Boolean)
            _successAttribute.Value = value.ToString()
        End Set
    End Property

    Public Property Message() As String
        Get
            Return _messageAttribute.Value
        End Get
        Set(ByVal value As String)
            _messageAttribute.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Shortcut for a failure reply with nothing under return.
    ''' </summary>
    Public Shared Function SimpleError(ByVal message As String) As MarkerResponseDocument
        Dim doc As New MarkerResponseDocument()
        doc.Success = False
        doc.Message = message
        Return doc
    End Function

End Class
