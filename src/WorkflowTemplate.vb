' Holds a workflow template as a name and a numeric ID, plus a list type that loads many of them
' from a data reader. Values are exposed through an Items dictionary built on demand and discarded
' by either setter. A shared Empty instance marks an unset ID with Long.MinValue.
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

<Serializable()> _
Public Class WorkflowTemplate : Inherits MxBusinessObject
    Private _templateName As String
    Private _templateID As Long
    ''' <summary>
    ''' Cache behind Items; the setters set it to Nothing so the next read rebuilds it from the
    ''' current values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Property TemplateName As String
        Get
            Return _templateName
        End Get
        Set(ByVal value As String)
            _templateName = value
            _items = Nothing
        End Set
    End Property

    Public Property TemplateID As Long
        Get
            Return _templateID
        End Get
        Set(ByVal value As Long)
            _templateID = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()

    End Sub

    Public Sub New(ByVal templateName As String, ByVal templateID As Long)
        Me._templateName = templateName
        Me._templateID = templateID
    End Sub

    ''' <summary>
    ''' Reads the current row only; pass False for closeAfterRead when more rows follow, as
    ''' WorkflowTemplateList does. The fallback passed for the name is Nothing here but String.Empty
    ''' in the dictionary constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._templateName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "TemplateName", Nothing)
        Me._templateID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TemplateID", Long.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        Me._templateName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TemplateName", String.Empty)
        Me._templateID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TemplateID", Long.MinValue)
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TemplateName", Me._templateName)
                _items.Add("TemplateID", Me._templateID)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As WorkflowTemplate
    ''' <summary>
    ''' Created on first access and shared afterwards, with an empty name and Long.MinValue as the
    ''' ID.
    ''' </summary>
    Public Shared ReadOnly Property Empty As WorkflowTemplate
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New WorkflowTemplate()
                With emptyInstance
                    .TemplateName = String.Empty
                    .TemplateID = Long.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

End Class

<Serializable()> _
Public Class WorkflowTemplateList : Inherits List(Of WorkflowTemplate)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads every remaining row, then closes the reader if it is still open. Unlike
    ''' WorkflowTasksZonesList, this constructor has no option to leave the reader open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read()
            MyBase.Add(New WorkflowTemplate(reader, False))
        End While
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Copies the current items into a new base-type list; the records are shared between the
        ' lists, but list membership is not.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
End Class
