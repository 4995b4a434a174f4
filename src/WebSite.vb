' Models a web site record with an integer ID, a default flag, a name and a description, filled
' from explicit values, one data reader row or a dictionary. Items exposes the fields as a
' name/value dictionary that is built on demand and discarded by any setter, so the next read
' reflects the current fields. Empty supplies one shared placeholder whose ID is Integer.MinValue.
' WebSiteList loads every row of a reader into WebSite objects and closes the reader afterwards.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
'''<para>Represents a T_WebSite business object.</para>
''' </summary>
<Serializable()>
Public Class WebSite
    Inherits MxBusinessObject

#Region "Fields (6) "

    Private _webSiteId As Integer

    Private _isDefault As Boolean

    Private _webSiteName As String

    Private _description As String

    Private Shared _empty As WebSite

    ''' <summary>
    ''' Cached result of Items; it is Nothing until the first read and again after any property is
    ''' set.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region 'Fields

#Region "Properties (6) "

    Public Property WebSiteId As Integer
        Get
            Return _webSiteId
        End Get
        Set(value As Integer)
            _webSiteId = value
            _items = Nothing
        End Set
    End Property

    Public Property IsDefault As Boolean
        Get
            Return _isDefault
        End Get
        Set(value As Boolean)
            _isDefault = value
            _items = Nothing
        End Set
    End Property

    Public Property WebSiteName As String
        Get
            Return _webSiteName
        End Get
        Set(value As String)
            _webSiteName = value
            _items = Nothing
        End Set
    End Property

    Public Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    <XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of System.String, System.Object)
        Get
            ' Keys match the property names; for example, a site built with ID 3 yields WebSiteId
            ' mapped to a boxed Integer 3.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("WebSiteId", _webSiteId)
                _items.Add("IsDefault", _isDefault)
                _items.Add("WebSiteName", _webSiteName)
                _items.Add("Description", _description)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property [Empty] As WebSite
        Get
            ' Built once on first access and then shared by every caller. Its setters run against
            ' a fresh instance, so clearing the not-yet-built cache has no effect here.
            If _empty Is Nothing Then
                Dim emptyInstance As New WebSite
                emptyInstance.WebSiteId = Integer.MinValue
                emptyInstance.IsDefault = False
                emptyInstance.WebSiteName = String.Empty
                emptyInstance.Description = String.Empty
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region 'Properties

#Region "Constructors (4) "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(webSiteId As Integer, isDefault As Boolean, webSiteName As String, description As String)
        MyBase.New()
        _webSiteId = webSiteId
        _isDefault = isDefault
        _webSiteName = webSiteName
        _description = description
    End Sub

    ''' <summary>
    ''' Takes values from the reader's current row only. Text fields fall back to Nothing here but
    ''' to String.Empty in the dictionary constructor, so code comparing against Empty's
    ''' String.Empty values should expect either.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        MyBase.New()
        Me._webSiteId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "WebSiteId", Integer.MinValue)
        Me._isDefault = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsDefault", False)
        Me._webSiteName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "WebSiteName", Nothing)
        Me._description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(dictionary As System.Collections.IDictionary)
        MyBase.New()
        Me._webSiteId = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "WebSiteId", Integer.MinValue)
        Me._isDefault = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsDefault", False)
        Me._webSiteName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "WebSiteName", String.Empty)
        Me._description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
    End Sub

#End Region

End Class

''' <summary>
'''Represents a generic list of WebSite objects.
''' </summary>
<Serializable()> _
Public Class WebSiteList
    Inherits List(Of WebSite)

#Region "Constructors (2) "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This constructor has no closeAfterRead option: after the last row it closes the reader
    ''' whenever it is still open, so callers cannot keep using it.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        MyBase.New()
        While (reader.Read())
            Me.Add(New WebSite(reader, False))
        End While
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#End Region

#Region "Methods (1) "

    ''' <summary>
    ''' Copies item references into a new base-typed list; the WebSite objects themselves are shared
    ''' between both lists.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

#End Region

End Class
