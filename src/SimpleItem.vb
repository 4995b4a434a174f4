' Holds an item's ID, code, description and inventory unit as a serializable MxBusinessObject. It
' can be built from explicit values, from the current IDataReader row, or from an IDictionary
' keyed by the property names. Items gives a cached name-to-value view of the four fields, which
' each setter clears so the next read rebuilds it. Empty hands out one shared instance with the ID
' set to Int64.MinValue and every string set to String.Empty.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Collections.Generic


<Serializable()> Partial Public Class SimpleItem
    Inherits MxBusinessObject

#Region "Properties"
    Private _itemID As Int64
    Public Property ItemID() As Int64
        Get
            Return _itemID
        End Get
        Set(ByVal value As Int64)
            _itemID = value
            ' Clearing the cache keeps Items in step with ItemID; the same rule applies in the
            ' three other setters.
            _items = Nothing
        End Set
    End Property

    Private _itemCode As String
    Public Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            _itemCode = value
            _items = Nothing
        End Set
    End Property

    Private _description As String
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    Private _inventoryUnit As String
    Public Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            _inventoryUnit = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The three string arguments share one type and are matched by position only: code, then
    ''' description, then inventory unit.
    ''' </summary>
    Public Sub New(ByVal itemID As Int64, ByVal itemCode As String, ByVal description As String, ByVal inventoryUnit As String)
        _itemID = itemID
        _itemCode = itemCode
        _description = description
        _inventoryUnit = inventoryUnit
    End Sub

    ''' <summary>
    ''' Reads the current row without advancing, passing Int64.MinValue as the ID default and
    ''' Nothing as each string default. It closes the reader unless closeAfterRead is False, which
    ''' SimpleItemList passes while it loops.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _itemID = MxDataUtility.TryGetValueFromReader(reader, "ItemID", Int64.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _inventoryUnit = MxDataUtility.TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' String defaults here are String.Empty, not the Nothing used by the reader constructor, so an
    ''' absent field can end up with a different value depending on the source.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _itemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemID", Int64.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _inventoryUnit = MxDataUtility.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
    End Sub

#End Region

#Region "Methods"
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Returns the cached object itself; a caller's changes to it persist until a setter
            ' runs.
            If Not (_items Is Nothing) Then
                Return _items
            End If

            ' Keys are the same names the reader and dictionary constructors read, so Items output
            ' can be passed to New(dictionary) to rebuild an equal item.
            _items = New Dictionary(Of String, Object)
            _items.Add("ItemID", _itemID)
            _items.Add("ItemCode", _itemCode)
            _items.Add("Description", _description)
            _items.Add("InventoryUnit", _inventoryUnit)
            Return _items
        End Get
    End Property
#End Region

#Region "Functions"
    Private Shared _empty As SimpleItem
    ''' <summary>
    ''' Created on first access and then reused, so all callers share one object and a change made
    ''' through one caller is seen by the rest.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SimpleItem
        Get
            If Not (_empty Is Nothing) Then
                Return _empty
            End If

            Dim emptyInstance As New SimpleItem
            With emptyInstance
                .ItemID = Int64.MinValue
                .ItemCode = String.Empty
                .Description = String.Empty
                .InventoryUnit = String.Empty
            End With
            _empty = emptyInstance
            Return _empty
        End Get
    End Property
#End Region
End Class
