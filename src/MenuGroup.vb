' Holds one menu group row (ID, parent section ID, name, image and sort order), built from a data
' reader, a dictionary or explicit values. The five stored values are exposed as a lazily cached
' dictionary through Items, which every stored-value setter clears. The class also implements
' ITranslatable over the same data: the ID becomes the resource key, Name the original text, and
' TranslatedName the translated text. A shared Empty instance uses Long.MinValue, Integer.MinValue
' and String.Empty as its no-value markers.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class MenuGroup
    Inherits MxBusinessObject
    Implements ITranslatable

    ''' <summary>
    ''' Not part of Items and not read by any constructor. Its setter leaves the cache alone because
    ''' Items never holds it.
    ''' </summary>
    Private _translatedName As String
    Private _menuCustomGroupID As Long
    Private _parentSectionID As Long
    Private _name As String
    Private _image As String
    Private _sortOrder As Integer
    Private Shared _empty As MenuGroup
    Private _items As Dictionary(Of String, Object)

#Region "Properties"

    Public Property TranslatedName() As String
        Get
            Return _translatedName
        End Get
        Set(ByVal value As String)
            _translatedName = value
        End Set
    End Property

    ''' <summary>
    ''' Set as readonly since we generate the <see cref="ITranslatable"/> implementation.
    ''' </summary>
    Public ReadOnly Property ResourceType() As String Implements ITranslatable.ResourceType
        Get
            Return "Menu Groups"
        End Get
    End Property

    ''' <summary>
    ''' Set as readonly since we generate the <see cref="ITranslatable"/> implementation.
    ''' </summary>
    Public ReadOnly Property ResourceKey() As String Implements ITranslatable.ResourceKey
        Get
            ' For example, a group with MenuCustomGroupID 42 has the key "42", while the Empty
            ' instance yields the text of Long.MinValue.
            Return MenuCustomGroupID.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Set as readonly since we generate the <see cref="ITranslatable"/> implementation.
    ''' </summary>
    Public ReadOnly Property OriginalValue() As String Implements ITranslatable.OriginalValue
        Get
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' Routes through TranslatedName, so a translation written here is the same value that property
    ''' returns.
    ''' </summary>
    Public Property TranslatedValue() As String Implements ITranslatable.TranslatedValue
        Get
            Return Me.TranslatedName
        End Get
        Set(ByVal value As String)
            Me.TranslatedName = value
        End Set
    End Property

    Public Property MenuCustomGroupID() As Long
        Get
            Return _menuCustomGroupID
        End Get
        Set(ByVal value As Long)
            _menuCustomGroupID = value
            _items = Nothing
        End Set
    End Property

    Public Property ParentSectionID() As Long
        Get
            Return _parentSectionID
        End Get
        Set(ByVal value As Long)
            _parentSectionID = value
            _items = Nothing
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property

    Public Property Image() As String
        Get
            Return _image
        End Get
        Set(ByVal value As String)
            _image = value
            _items = Nothing
        End Set
    End Property

    Public Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            _sortOrder = value
            _items = Nothing
        End Set
    End Property

#End Region

    Public Sub New()
    End Sub

    Public Sub New(ByVal menuCustomGroupID As Long, ByVal parentSectionID As Long, ByVal name As String, ByVal image As String, ByVal sortOrder As Integer)
        _menuCustomGroupID = menuCustomGroupID
        _parentSectionID = parentSectionID
        _name = name
        _image = image
        _sortOrder = sortOrder
    End Sub

    ''' <summary>
    ''' Reads the five columns from the reader as it stands, with MinValue or Nothing as fallbacks.
    ''' closeAfterRead defaults to True, which closes the reader after one object; pass False when
    ''' building several groups from one reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _menuCustomGroupID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "MenuCustomGroupID", Long.MinValue)
        _parentSectionID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ParentSectionID", Long.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _image = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Image", Nothing)
        _sortOrder = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _menuCustomGroupID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "MenuCustomGroupID", Long.MinValue)
        _parentSectionID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ParentSectionID", Long.MinValue)
        ' Missing strings fall back to String.Empty here but to Nothing in the reader constructor,
        ' so code that tests Name for Nothing sees the two cases differently.
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _image = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Image", String.Empty)
        _sortOrder = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt on the first read after construction or any setter. The keys match the
            ' dictionary constructor's, so Items can be passed back to it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("MenuCustomGroupID", _menuCustomGroupID)
                _items.Add("ParentSectionID", _parentSectionID)
                _items.Add("Name", _name)
                _items.Add("Image", _image)
                _items.Add("SortOrder", _sortOrder)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As MenuGroup
        Get
            ' Built once and then shared by all callers. Its sentinels match the dictionary
            ' constructor's fallbacks, so a group built from an empty dictionary holds the same
            ' values.
            If _empty Is Nothing Then
                Dim emptyInstance As New MenuGroup()
                With emptyInstance
                    .MenuCustomGroupID = Long.MinValue
                    .ParentSectionID = Long.MinValue
                    .Name = String.Empty
                    .Image = String.Empty
                    .SortOrder = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

End Class
