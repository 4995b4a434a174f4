Option Explicit On
Option Strict On

Imports System
Imports System.IO
Imports System.Xml.Serialization

Namespace BaseSystem.Forms
'''<summary>
''' This class contains no data access code.
'''</summary>
Public MustInherit Class FormStructuredData
    Inherits MxBusinessObject

    ''' <summary>

    ''' Represents the FormStructuredDataID.
    ''' </summary>
    Private _formStructuredDataID As Integer
    Public Overridable Property FormStructuredDataID() As Integer
        Get
            Return _formStructuredDataID
        End Get
        Set(ByVal value As Integer)
            _formStructuredDataID = value
        End Set
    End Property

    ''' <summary>

    ''' Represents the Contents.
    ''' </summary>
    Private _contents As String
    Public Overridable Property Contents() As String
        Get
            Return _contents
        End Get
        Set(ByVal value As String)
            _contents = value
        End Set
    End Property


    Protected Sub ReadFromReader(ByVal reader As System.Data.IDataReader)
        _formStructuredDataID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FormStructuredDataID", Integer.MinValue)
        _contents = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Contents", Nothing)
    End Sub

    ''' <summary>
    ''' Contents must hold XML written for type T, as SaveContents produces. If Contents is Nothing,
    ''' the StringReader constructor throws ArgumentNullException. XML of another shape makes
    ''' Deserialize throw InvalidOperationException.
    ''' </summary>
    Public Function ExtractContents(Of T)() As T
        Dim xs As XmlSerializer
        Dim contentInstance As T
        xs = New XmlSerializer(GetType(T))

        ' assume that FormInstance.Contents contains correct string that is to be deserialized
        Using tr As StringReader = New StringReader(Contents)
            contentInstance = CType(xs.Deserialize(tr), T)
        End Using
        Return contentInstance
    End Function

    ''' <summary>
    ''' Replaces Contents with the whole serialized document. Because the StringWriter is used, the
    ''' XML declaration reads encoding utf-16.
    ''' </summary>
    Public Sub SaveContents(Of T)(ByVal contentValue As T)
        ' serialize contentValue to string
        Dim xs As XmlSerializer = New XmlSerializer(GetType(T))

        ' Create a StringWriter to write to a string
        Using tw As StringWriter = New StringWriter()
            ' serialize the mss object
            xs.Serialize(tw, contentValue)
            ' copy the serialization string to FormInstance.Contents 
            Contents = tw.ToString()
        End Using

    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

End Class
End Namespace
