Imports System.Xml

Namespace Global.RENVATEC.Utilities

    Public Class XmlUtilities

        ''' <summary>
        ''' A new attribute of the document with the given value; the caller appends it to an element.
        ''' </summary>
        Public Shared Function CreateAttribute(ByVal document As XmlDocument, ByVal name As String, ByVal value As String) As XmlAttribute
            Dim attribute As XmlAttribute = document.CreateAttribute(name)
            attribute.Value = value
            Return attribute
        End Function

    End Class

End Namespace
