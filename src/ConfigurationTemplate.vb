' Holds one configuration template as an integer ID and a name, built from arguments, from the
' reader's current row, or from a dictionary. Setters clear the cached Items dictionary so that it
' is rebuilt from the fields on the next read. PropertyInformation reflects the same two
' properties in the same order as Items.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common

<Serializable()> Public Class ConfigurationTemplate
    Inherits MxBusinessObject

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _configurationTemplateID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _name As String

    Public Overridable Property ConfigurationTemplateID() As Integer
        Get
            Return _configurationTemplateID
        End Get
        Set(ByVal value As Integer)
            _configurationTemplateID = value
            ' Clearing the cache here stops Items from returning the ID held before the change.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal configurationTemplateID As Integer, ByVal name As String)
        _configurationTemplateID = configurationTemplateID
        _name = name
    End Sub

    ''' <summary>
    ''' Reads the row already selected by Read. With the default True the reader is closed
    ''' afterward, so pass False to read further rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _configurationTemplateID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ConfigurationTemplateID", Integer.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _configurationTemplateID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ConfigurationTemplateID", Integer.MinValue)
        ' Name takes String.Empty as the third argument here, while the reader constructor passes
        ' Nothing.
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The cache is created lazily and reused; editing the returned dictionary does not
            ' change the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("ConfigurationTemplateID", _configurationTemplateID)
                _items.Add("Name", _name)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ConfigurationTemplate
    Public Shared ReadOnly Property Empty() As ConfigurationTemplate
        Get
            ' Created once with ConfigurationTemplateID at Integer.MinValue and an empty name; the
            ' same instance is returned to every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New ConfigurationTemplate
                With emptyInstance
                    .ConfigurationTemplateID = Integer.MinValue
                    .Name = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfo As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(ConfigurationTemplate)

        ' Each name must match a property exactly, or GetProperty adds Nothing to the collection.
        propertyInfo.Add(t.GetProperty("ConfigurationTemplateID"))
        propertyInfo.Add(t.GetProperty("Name"))
        Return propertyInfo
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return ConfigurationTemplate.PropertyInformation
    End Function

End Class
