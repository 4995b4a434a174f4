Imports System.Collections.Generic
Imports RENVATEC.Utilities

''' <summary>
''' Item class
''' </summary>
''' <remarks>Used to store parsed item information from ITEM_LIST</remarks>
<Serializable()> _
Public Class ItemInfo
    Inherits MxBusinessObject

#Region "Private Member Variables"
    Private _itemId As Integer
    Private _itemName As String
    Private _quantitySold As Integer
    Private _quantityWasted As Integer
    Private Shared _empty As ItemInfo
    ''' <summary>
    ''' Cache for Items, built on first read; every property setter resets it to Nothing so the
    ''' next read rebuilds it from current field values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Properties"
    '''<summary>
    ''' Item ID
    ''' </summary>
    Public Property ItemId() As Integer
        Get
            Return _itemId
        End Get
        Set(ByVal value As Integer)
            _itemId = value
            ' Drop the cached Items dictionary so it cannot return the old ItemId.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Item Name
    ''' </summary>
    Public Property ItemName() As String
        Get
            Return _itemName
        End Get
        Set(ByVal value As String)
            _itemName = value
            _items = Nothing
        End Set
    End Property

    '''<summary> 
    ''' How many items were sold during a session 
    ''' </summary>
    '''<remarks> Used in revenue tracking on SESSION_STOP </remarks>
    Public Property QuantitySold() As Integer
        Get
            Return _quantitySold
        End Get
        Set(ByVal value As Integer)
            _quantitySold = value
            _items = Nothing
        End Set
    End Property

    '''<summary> 
    ''' How many items were wasted during a session 
    ''' </summary>
    '''<remarks> Used in revenue tracking on SESSION_STOP </remarks>
    Public Property QuantityWasted() As Integer
        Get
            Return _quantityWasted
        End Get
        Set(ByVal value As Integer)
            _quantityWasted = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region "Constructors"
    '''<summary>
    ''' Default constructor
    ''' </summary> 
    Public Sub New()
        ' Default constructor
    End Sub

    '''<summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="itemId">Item ID</param>
    ''' <param name="itemName">Item name</param>
    ''' <param name="quantitySold">Quantity sold</param>
    ''' <param name="quantityWasted">Quantity wasted</param>
    Public Sub New(ByVal itemId As Integer, ByVal itemName As String, ByVal quantitySold As Integer, ByVal quantityWasted As Integer)
        _itemId = itemId
        _itemName = itemName
        _quantitySold = quantitySold
        _quantityWasted = quantityWasted
    End Sub

    '''<summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="reader">Reader to load item info from</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Columns missing from the reader fall back to Integer.MinValue, or Nothing for the
        ' name, the same markers Empty uses.
        _itemId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ItemId", Integer.MinValue)
        _itemName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemName", Nothing)
        _quantitySold = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "QuantitySold", Integer.MinValue)
        _quantityWasted = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "QuantityWasted", Integer.MinValue)
        ' Pass False when the caller still needs the reader, for example to loop over further
        ' rows.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="dictionary">Table of properties described by DotNetNuke-like key-value pairs</param>
    ''' <remarks>
    ''' Supported values include:
    ''' <para>ItemId</para>
    ''' <para>ItemName</para>
    ''' <para>QuantitySold</para>
    ''' <para>QuantityWasted</para>
    ''' 
    ''' </remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        _itemId = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ItemId", Integer.MinValue)
        ' Unlike the reader constructor, a missing name becomes String.Empty rather than
        ' Nothing.
        _itemName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemName", String.Empty)
        _quantitySold = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "QuantitySold", Integer.MinValue)
        _quantityWasted = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "QuantityWasted", Integer.MinValue)

    End Sub
#End Region

#Region "Overridden Methods"
    ''' <summary>
    ''' Gets a dictionary of items for this business object child
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Callers get the same dictionary instance until a setter clears it, so changes
            ' made through it stay in the cache without touching the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemId", _itemId)
                _items.Add("ItemName", _itemName)
                _items.Add("QuantitySold", _quantitySold)
                _items.Add("QuantityWasted", _quantityWasted)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Empty Property"
    ''' <summary>
    ''' Empty property.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As ItemInfo
        Get
            ' One shared instance is created on first use, and every caller gets that same
            ' object, so setting its properties changes Empty for all callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New ItemInfo()
                With emptyInstance
                    ' Integer.MinValue marks a value that was never set.
                    .ItemId = Int32.MinValue
                    .ItemName = String.Empty
                    .QuantitySold = Int32.MinValue
                    .QuantityWasted = Int32.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

End Class
