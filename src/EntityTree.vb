' Represents one node as a key, a text value, a type number and an optional parent key, and
' exposes the key and the value through INodeKey as Id and Name. Nodes can be built from
' arguments, a DataRow, the current reader row or an IDictionary. The list type fills itself from
' either a reader or a whole DataTable. Setters clear the cached Items dictionary, which Items
' rebuilds from the fields on the next read.
Imports System.ComponentModel
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EntityTree
    Inherits MxBusinessObject
    Implements INodeKey

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeKey As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeValue As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeType As Long
    ''' <summary>
    ''' Nullable, so a node may have no parent key. The row, reader and dictionary constructors and
    ''' Empty use Nothing for that case instead of a sentinel such as Long.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _parentNodeKey As Long?

    Private _items As Dictionary(Of String, Object)

    Public Overridable Property [NodeKey] As Long
        Set(value As Long)
            Me._nodeKey = value

            Me._items = Nothing
        End Set
        Get
            Return Me._nodeKey
        End Get
    End Property
    Public Overridable Property [NodeValue] As String
        Set(value As String)
            Me._nodeValue = value

            Me._items = Nothing
        End Set
        Get
            Return Me._nodeValue
        End Get
    End Property
    Public Overridable Property [NodeType] As Long
        Set(value As Long)
            Me._nodeType = value

            Me._items = Nothing
        End Set
        Get
            Return Me._nodeType
        End Get
    End Property
    Public Overridable Property [ParentNodeKey] As Long?
        Set(value As Long?)
            Me._parentNodeKey = value

            Me._items = Nothing
        End Set
        Get
            Return Me._parentNodeKey
        End Get
    End Property

    Public Sub New()
    End Sub
    Public Sub New(nodeKey As Long,
                   nodeValue As String,
                   nodeType As Long,
                   parentNodeKey As Long?)

        Me._nodeKey = nodeKey
        Me._nodeValue = nodeValue
        Me._nodeType = nodeType
        Me._parentNodeKey = parentNodeKey
    End Sub
    ''' <summary>
    ''' Uses the same column names and fallbacks as the reader constructor. NodeValue becomes
    ''' Nothing when the column gives no value, while the dictionary constructor and Empty use
    ''' String.Empty.
    ''' </summary>
    Public Sub New(row As DataRow)
        Me._nodeKey = MxDataUtility.TryGetValueFromRow(Of Long)(row, "NodeKey", Long.MinValue)
        Me._nodeValue = MxDataUtility.TryGetValueFromRow(Of String)(row, "NodeValue", Nothing)
        Me._nodeType = MxDataUtility.TryGetValueFromRow(Of Long)(row, "NodeType", Long.MinValue)
        Me._parentNodeKey = MxDataUtility.TryGetValueFromRow(Of Long?)(row, "ParentNodeKey", Nothing)

    End Sub
    ''' <summary>
    ''' Reads only the current row and never calls Read. With the default closeAfterRead True, the
    ''' reader is closed after this one node, so EntityTreeList passes False.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        Me._nodeKey = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NodeKey", Long.MinValue)
        Me._nodeValue = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeValue", Nothing)
        Me._nodeType = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NodeType", Long.MinValue)
        Me._parentNodeKey = MxDataUtility.TryGetValueFromReader(Of Long?)(reader, "ParentNodeKey", Nothing)

        If closeAfterRead Then reader.Close()
    End Sub
    Public Sub New(dictionary As IDictionary)
        Me._nodeKey = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NodeKey", Long.MinValue)
        Me._nodeValue = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeValue", String.Empty)
        Me._nodeType = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NodeType", Long.MinValue)
        Me._parentNodeKey = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "ParentNodeKey", Nothing)

    End Sub

    ''' <summary>
    ''' A ParentNodeKey with no value is boxed as Nothing, so Items stores Nothing for that key
    ''' rather than an empty Long?. XmlIgnore keeps XmlSerializer off the Dictionary type.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("NodeKey", Me._nodeKey)
                Me._items.Add("NodeValue", Me._nodeValue)
                Me._items.Add("NodeType", Me._nodeType)
                Me._items.Add("ParentNodeKey", Me._parentNodeKey)

            End If
            Return Me._items
        End Get
    End Property

#Region "Static Property - Empty"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As EntityTree
    ''' <summary>
    ''' One shared instance, built on first access and returned to every caller, so setting a
    ''' property on it changes Empty everywhere.
    ''' </summary>
    Public Shared ReadOnly Property [Empty] As EntityTree
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityTree()
                With emptyInstance
                    .[NodeKey] = Long.MinValue
                    .[NodeValue] = String.Empty
                    .[NodeType] = Long.MinValue
                    .[ParentNodeKey] = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Static Property - Key Information"
    ''' <summary>
    ''' Builds a new collection on each call through reflection, in a fixed order. Type.GetProperty
    ''' returns Nothing for a name that matches no property. Id and Name are not listed.
    ''' </summary>
    Public Shared Function [PropertyInformation]() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        With GetType(EntityTree)
            pic.Add(.GetProperty("NodeKey"))
            pic.Add(.GetProperty("NodeValue"))
            pic.Add(.GetProperty("NodeType"))
            pic.Add(.GetProperty("ParentNodeKey"))
        End With
        Return pic
    End Function
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return EntityTree.PropertyInformation
    End Function
#End Region

    ''' <summary>
    ''' Goes through the Overridable NodeKey property, unlike Items, so a derived class that
    ''' overrides NodeKey changes Id as well.
    ''' </summary>
    Public ReadOnly Property Id As Long Implements INodeKey.Id
        Get
            Return NodeKey
        End Get
    End Property

    Public ReadOnly Property Name As String Implements INodeKey.Name
        Get
            Return NodeValue
        End Get
    End Property

End Class

<System.Serializable()> _
Public Class EntityTreeList
    Inherits System.Collections.Generic.List(Of EntityTree)

    Public Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' Finally closes the reader only if closeAfterRead is True and the reader is still open, even
    ''' when a row throws. Each node is built with closeAfterRead False so the reader survives
    ''' between rows.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        MyBase.New()

        Try
            Do While reader.Read
                Me.Add(New EntityTree(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds one node per row, in table order, through the DataRow constructor; the table itself
    ''' is only read. An empty table gives an empty list.
    ''' </summary>
    Public Sub New(table As DataTable)
        MyBase.New()

        For Each row As DataRow In table.Rows
            Me.Add(New EntityTree(row))
        Next
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityTree)
        Return New MxBusinessObjectDataReader(Of EntityTree)(Me, EntityTree.ReaderPropertyInformation)
    End Function

End Class
