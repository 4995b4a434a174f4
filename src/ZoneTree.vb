''' <summary>
''' Represents one node of a zone tree: a key, a display value, a node type and a nullable parent
''' key. It exposes the key and value through INodeKey as Id and Name. Nodes are built from explicit
''' values, a DataRow, the current row of a data reader or a dictionary, each with fixed fallbacks
''' for missing values. Setters act only on real changes and then discard the cached Items
''' dictionary. A shared Empty instance and a name-based property list complete the type.
''' </summary>
<System.Serializable()> _
Public Class ZoneTree
    Inherits Brinofen.Common.Domain.EntityBase
    Implements INodeKey

#Region "INodeKey Implementation"
     ''' <summary>
     ''' Same value as NodeKey, read through the INodeKey interface.
     ''' </summary>
     Public ReadOnly Property Id() As Long Implements INodeKey.Id
        Get
            Return Me.NodeKey
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements INodeKey.Name
        Get
            Return Me.NodeValue
        End Get
    End Property
#End Region

#Region "Object property syntatic sugar"
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _nodeKey As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _nodeValue As [String]

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _nodeType As Long

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _parentNodeKey As Long?

    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As ZoneTree

    ''' <summary>
    ''' Lazily built snapshot used by Items. Each setter sets it to Nothing when its value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property NodeKey() As Long
        Get
            Return _nodeKey
        End Get
        Set(ByVal value As Long)
            ' CObj of a Long is never Nothing, so only the Not Equals test decides. Writing the
            ' value the node already has keeps the cache and raises no event.
            If (CObj(_nodeKey) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _nodeKey.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_nodeKey) IsNot Nothing)) Then
                _nodeKey = value
                _items = Nothing
                OnPropertyChanged("NodeKey")
            End If
        End Set
    End Property

    Public Overridable Property NodeValue() As [String]
        Get
            Return _nodeValue
        End Get
        Set(ByVal value As [String])
            ' Handles Nothing on either side. The comparison is ordinal and case-sensitive, so
            ' renaming "Zone" to "zone" counts as a change.
            If (_nodeValue Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _nodeValue.Equals(value)) OrElse (value Is Nothing AndAlso _nodeValue IsNot Nothing)) Then
                _nodeValue = value
                _items = Nothing
                OnPropertyChanged("NodeValue")
            End If
        End Set
    End Property

    Public Overridable Property NodeType() As Long
        Get
            Return _nodeType
        End Get
        Set(ByVal value As Long)
            If (CObj(_nodeType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _nodeType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_nodeType) IsNot Nothing)) Then
                _nodeType = value
                _items = Nothing
                OnPropertyChanged("NodeType")
            End If
        End Set
    End Property

    Public Overridable Property ParentNodeKey() As Long?
        Get
            Return _parentNodeKey
        End Get
        Set(ByVal value As Long?)
            ' Boxing an empty Long? gives Nothing, so all three transitions count as changes:
            ' Nothing to 5 through the first test, 5 to 7 through Equals, and 5 to Nothing through
            ' the last test. Nothing to Nothing does not.
            If (CObj(_parentNodeKey) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _parentNodeKey.Equals(CObj(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_parentNodeKey) IsNot Nothing)) Then
                _parentNodeKey = value
                _items = Nothing
                OnPropertyChanged("ParentNodeKey")
            End If
        End Set
    End Property

#End Region

#Region "Object Constructor"
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Sets the fields directly, so no PropertyChanged is raised.
    ''' </summary>
    Public Sub New(ByVal nodeKey As Long, ByVal nodeValue As [String], ByVal nodeType As Long, ByVal parentNodeKey As Long?)
        _nodeKey = nodeKey
        _nodeValue = nodeValue
        _nodeType = nodeType
        _parentNodeKey = parentNodeKey
    End Sub

    ''' <summary>
    ''' This method populates the object with the DataTable.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal row As DataRow)
        _nodeKey = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "NodeKey", Long.MinValue)
        ' Falls back to Nothing here and in the reader constructor, but to String.Empty in the
        ' dictionary constructor.
        _nodeValue = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "NodeValue", Nothing)
        _nodeType = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long)(row, "NodeType", Long.MinValue)
        _parentNodeKey = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Long?)(row, "ParentNodeKey", Nothing)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Reads only the reader's current row, so the caller must already have called Read. The
    ''' single-argument overload closes the reader afterwards, so pass False when more rows follow.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As [Boolean])
        _nodeKey = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "NodeKey", Long.MinValue)
        _nodeValue = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "NodeValue", Nothing)
        _nodeType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "NodeType", Long.MinValue)
        _parentNodeKey = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long?)(reader, "ParentNodeKey", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub


    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _nodeKey = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NodeKey", Long.MinValue)
        _nodeValue = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NodeValue", String.Empty)
        _nodeType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NodeType", Long.MinValue)
        _parentNodeKey = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "ParentNodeKey", Nothing)
    End Sub


#End Region

#Region "Dictionary methods"
    ''' <summary>
    ''' Dictionary of MT values
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt after any setter change. It holds copies of the values, so editing the
            ' dictionary does not change the node.
            If _items Is Nothing Then
                _items = New Dictionary(Of [String], Object)
                _items.Add("NodeKey", _nodeKey)
                _items.Add("NodeValue", _nodeValue)
                _items.Add("NodeType", _nodeType)
                _items.Add("ParentNodeKey", _parentNodeKey)
            End If

            Return _items
        End Get
    End Property


    Public Shared ReadOnly Property Empty() As ZoneTree
        Get
            ' Built in a local variable and stored in the shared field only after all four values
            ' are set. The same instance is then returned to every caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New ZoneTree()

                With emptyInstance
                    .NodeKey = Long.MinValue
                    .NodeValue = [String].Empty
                    .NodeType = Long.MinValue
                    .ParentNodeKey = Nothing
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

#End Region

#Region "Class Property Information"
    ''' <summary>
    ''' The names must match the property names exactly. An unmatched name makes GetProperty return
    ''' Nothing, and that Nothing is added to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim coll As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim type As Type = GetType(ZoneTree)
        coll.Add(type.GetProperty("NodeKey"))
        coll.Add(type.GetProperty("NodeValue"))
        coll.Add(type.GetProperty("NodeType"))
        coll.Add(type.GetProperty("ParentNodeKey"))

        Return coll
    End Function


    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region
End Class
