Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' An inventory item group (GroupID, ItemGroup, Description): the parent of ItemSubGroup.GroupID and
''' Item.GroupID. Setters drop the Items cache as the sub-group's do.
''' </summary>
<Serializable()> _
Public Class ItemGroup
    Inherits MxBusinessObject

    ''' <summary>
    ''' These three fields back the public properties, and the Items getter copies them into its
    ''' dictionary.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _groupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    ''' <summary>
    ''' Cache for the Items dictionary. It stays Nothing until Items is first read, and every setter
    ''' resets it to Nothing so that the next read rebuilds it from the current field values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' The reader constructor passes Long.MinValue for GroupID and Nothing for both strings as
        ' the fallback values. It leaves _items unset, so Items is built on first use.
        _groupID = DataHelper.TryGetValueFromReader(Of Long)(reader, "GroupID", Long.MinValue)
        _itemGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        ' closeAfterRead defaults to True. A caller that walks several rows on one reader must
        ' pass False, or the reader is closed after the first row.
        If closeAfterRead Then reader.Close()
    End Sub

    Public Overridable Property GroupID() As Long
        Get
            Return _groupID
        End Get
        Set(ByVal value As Long)
            _groupID = value
            ' Dropping the cache keeps Items in step with the fields. For example, after GroupID =
            ' 5 the next Items read holds "GroupID" with the value 5, not the old value.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ItemGroup() As String
        Get
            Return _itemGroup
        End Get
        Set(ByVal value As String)
            _itemGroup = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and then returned as the cache itself. Edits a caller
            ' makes to it last until the next setter call, but they never reach the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("GroupID", _groupID)
                _items.Add("ItemGroup", _itemGroup)
                _items.Add("Description", _description)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' The properties are listed in the same order Items adds its keys. GetProperty looks each one
    ''' up by its name string, so the strings must match the property names.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As New PropertyInfoCollection
        info.Add(GetType(ItemGroup).GetProperty("GroupID"))
        info.Add(GetType(ItemGroup).GetProperty("ItemGroup"))
        info.Add(GetType(ItemGroup).GetProperty("Description"))
        Return info
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader columns are the same three properties.
        Return PropertyInformation()
    End Function

End Class
