' Describes XSLT scripts as an id plus an XmlTextReader, with a flag saying whether the script may
' be cached. The base type answers False to ShouldCache while the export and import subtypes
' answer True, and GetKey combines the runtime type name with the id.
Imports System.Xml

Public Class XsltScript
    Private _id As Integer
    Private _xmlReader As XmlTextReader

    Public Sub New()

    End Sub

    Public Overridable Property Id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Function GetKey() As String
        ' For an ImportXsltScript with Id 7 this gives "ImportXsltScript7", so export and import
        ' scripts with the same id get different keys.
        Return Me.GetType.Name & Id.ToString
    End Function

    Public Property XmlReader() As XmlTextReader
        Get
            Return _xmlReader
        End Get
        Set(ByVal value As XmlTextReader)
            _xmlReader = value
        End Set
    End Property

    Public Overridable ReadOnly Property ShouldCache() As Boolean
        Get
            Return False
        End Get
    End Property

End Class

Public Class ExportXsltScript
    Inherits XsltScript

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property ShouldCache() As Boolean
        Get
            Return True
        End Get
    End Property

End Class

Public Class ImportXsltScript
    Inherits XsltScript

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property ShouldCache() As Boolean
        Get
            Return True
        End Get
    End Property

End Class
