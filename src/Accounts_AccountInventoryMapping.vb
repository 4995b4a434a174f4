' Holds a pairing of an Int16 identifier with a classification string as an MxBusinessObject,
' exposed through a lazily cached Items dictionary that either setter invalidates. Instances come
' from arguments, a reader row, a dictionary with the same keys as Items, or a copy. Empty is one
' shared placeholder. The list class fills itself from every row of a reader and then closes it.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


<Serializable()> _
Public Class AccountInventoryMapping
    Inherits MxBusinessObject
#Region "Properties"
    ''' <summary>
    ''' Int16 spans -32768 to 32767. Int16.MinValue (-32768) is the reader and dictionary default
    ''' and the Empty value, so it stands for "no identifier".
    ''' </summary>
    Private _inventoryMappingID As Int16
    Public Property InventoryMappingID() As Int16
        Get
            Return _inventoryMappingID
        End Get
        Set(ByVal value As Int16)
            _inventoryMappingID = value
            _items = Nothing
        End Set
    End Property
    Private _inventoryClassification As String
    Public Property InventoryClassification() As String
        Get
            Return _inventoryClassification
        End Get
        Set(ByVal value As String)
            _inventoryClassification = value
            _items = Nothing
        End Set
    End Property
#End Region
#Region "Constructors"
    Public Sub New()
        ' do nothing
    End Sub

    Public Sub New(ByVal inventoryMappingID As Int16, ByVal inventoryClassification As String)
        _inventoryMappingID = inventoryMappingID
        _inventoryClassification = inventoryClassification
    End Sub

    ''' <summary>
    ''' Reads the current row only. The list class passes False so the reader stays open for further
    ''' rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' The explicit Of Int16 fixes the helper's type regardless of the default's inferred type.
        _inventoryMappingID = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "InventoryMappingID", Int16.MinValue)
        _inventoryClassification = MxDataUtility.TryGetValueFromReader(Of String)(reader, "InventoryClassification", CType(Nothing, String))
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' The classification defaults to String.Empty here but to Nothing in the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _inventoryMappingID = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "InventoryMappingID", Int16.MinValue)
        _inventoryClassification = MxDataUtility.TryGetValueFromDictionary(dictionary, "InventoryClassification", String.Empty)
    End Sub

    ''' <summary>
    ''' Goes through the setters, which clear the already-empty cache. A Nothing source throws
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As AccountInventoryMapping)
        Me.InventoryMappingID = source.InventoryMappingID
        Me.InventoryClassification = source.InventoryClassification
    End Sub

#End Region
#Region "Items"
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' This property returns a dictionary of Property Name versus Property Value for the business object.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The same dictionary is returned until a setter clears it. Its values are snapshots,
            ' so editing it does not change the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("InventoryMappingID", _inventoryMappingID)
                _items.Add("InventoryClassification", _inventoryClassification)
            End If
            Return _items
        End Get
    End Property
#End Region
#Region "Empty"
    Private Shared _empty As AccountInventoryMapping
    Public Shared ReadOnly Property Empty() As AccountInventoryMapping
        Get
            ' One lazily created instance shared by all callers; changing its properties affects
            ' every later Empty reader.
            If _empty Is Nothing Then
                Dim emptyInstance As New AccountInventoryMapping
                With emptyInstance
                    .InventoryMappingID = Int16.MinValue
                    .InventoryClassification = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class

<Serializable()> _
Public Class AccountInventoryMappingList
    Inherits List(Of AccountInventoryMapping)
#Region "Constructors"
    Public Sub New()
        ' do nothing
    End Sub
    ''' <summary>
    ''' One object per row, with the reader kept open between rows and closed at the end if still
    ''' open. Zero rows yields an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read
            Me.Add(New AccountInventoryMapping(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub
#End Region
#Region "ToBusinessObjectList"
    ''' <summary>
    ''' New list of the same references upcast to MxBusinessObject. Its membership is independent of
    ''' this list.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
#End Region
End Class
