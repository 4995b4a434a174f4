' Represents an order category with an Integer ID, a name and a sort order, loaded from the
' current reader row, from a dictionary or set directly. Its properties are Overridable, and each
' setter clears the cached Items dictionary so the next read rebuilds it. PropertyInformation and
' ReaderPropertyInformation return the same three-property list used by
' OrderCategoryList.CreateReader, and Empty returns one shared placeholder.
Imports System.Reflection
Imports System.Collections.Generic
Imports RENVATEC.Utilities

#Region " OrderCategory Class "

<Serializable()> _
Public Class OrderCategory
    Inherits MxBusinessObject

    #Region " Private Fields "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderCategoryID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderCategory As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortOrder As Integer
    ''' <summary>
    ''' Cache for Items; Nothing means it must be rebuilt from the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    #End Region

    #Region " Public Properties "

    Public Overridable Property OrderCategoryID() As Integer
        Get
            Return _orderCategoryID
        End Get
        Set(ByVal value As Integer)
            _orderCategoryID = value
            ' Invalidates the cache so Items reflects the new ID.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property OrderCategory() As String
        Get
            Return _orderCategory
        End Get
        Set(ByVal value As String)
            _orderCategory = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            _sortOrder = value
            _items = Nothing
        End Set
    End Property

    #End Region

    #Region " Constructors "

    Public Sub New()

    End Sub

    Public Sub New(ByVal orderCategoryID As Integer, ByVal orderCategory As String, ByVal sortOrder As Integer)
        _orderCategoryID = orderCategoryID
        _orderCategory = orderCategory
        _sortOrder = sortOrder
    End Sub

    ''' <summary>
    ''' Takes the row the reader is already positioned on. A missing ID or SortOrder becomes
    ''' Integer.MinValue; a missing name is Nothing here but String.Empty from the dictionary
    ''' constructor. Unless closeAfterRead is False the reader is closed after this row.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _orderCategoryID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "OrderCategoryID", Integer.MinValue)
        _orderCategory = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderCategory", Nothing)
        _sortOrder = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _orderCategoryID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "OrderCategoryID", Integer.MinValue)
        _orderCategory = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderCategory", String.Empty)
        _sortOrder = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
    End Sub

    #End Region

    #Region " Methods "

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only when a setter has cleared it; keys are the property names.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("OrderCategoryID", _orderCategoryID)
                _items.Add("OrderCategory", _orderCategory)
                _items.Add("SortOrder", _sortOrder)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' A new collection is built on every call; names must match the properties, since GetProperty
    ''' returns Nothing otherwise.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As PropertyInfoCollection = New PropertyInfoCollection
        Dim typ As Type = GetType(OrderCategory)

        pic.Add(typ.GetProperty("OrderCategoryID"))
        pic.Add(typ.GetProperty("OrderCategory"))
        pic.Add(typ.GetProperty("SortOrder"))
        Return pic
    End Function

    ''' <summary>
    ''' Gives readers the same list as PropertyInformation, so the three properties appear in the
    ''' same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

    #End Region

    #Region " Data Entity "

    #Region " Fields "

    #End Region

    #Region " Shared "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As OrderCategory
    Public Shared ReadOnly Property Empty() As OrderCategory
        Get
            ' Made once and shared; the sentinel values match the reader defaults for a missing ID
            ' and sort order, with String.Empty for the name.
            If _empty Is Nothing Then
                Dim emptyInstance As New OrderCategory
                With emptyInstance
                    .OrderCategoryID = Integer.MinValue
                    .OrderCategory = String.Empty
                    .SortOrder = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    #End Region

    #End Region

End Class

#End Region
