' Holds a VendorEntityStandardOrderID with a StandardOrder string, VendorID, EntityID and
' OrderClassID, built from arguments, the current row of a data reader or a dictionary. Each
' setter clears the cached Items dictionary so the next read rebuilds it from the fields. Empty
' supplies one shared instance filled with MinValue values and an empty string.
' PropertyInformation gathers the five properties by reflection for
' StandardOrderList.CreateReader.
Imports System.Collections.Generic
Imports System.Data

<Serializable()> _
Public Class StandardOrder
    Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region "Constructors\Destructor"

    Public Sub New()
    End Sub ' end sub new

    ''' <summary>
    ''' The parameter standardOrder shares its name with the property and the class, but inside this
    ''' constructor it refers to the argument string.
    ''' </summary>
    Public Sub New(ByVal vendorEntityStandardOrderID As Long, ByVal standardOrder As String, ByVal vendorID As Long, _
                   ByVal entityID As Long, ByVal orderClassID As Integer)
        Me._vendorEntityStandardOrderID = vendorEntityStandardOrderID
        Me._standardOrder = standardOrder
        Me._vendorID = vendorID
        Me._entityID = entityID
        Me._orderClassID = orderClassID
    End Sub ' end sub new


    ''' <summary>
    ''' Reads the current row only, so Read must already have returned True. IDs get the MinValue
    ''' values that Empty uses, but the order string gets Nothing here rather than the String.Empty
    ''' used by Empty and the dictionary path.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._vendorEntityStandardOrderID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "VendorEntityStandardOrderID", Long.MinValue)
        Me._standardOrder = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "StandardOrder", Nothing)
        Me._vendorID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        Me._orderClassID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "OrderClassID", Integer.MinValue)
        ' StandardOrderList passes False so the reader stays open for its next row; a standalone
        ' call with the default True closes it.
        If closeAfterRead Then reader.Close()
    End Sub ' end sub new

    ''' <summary>
    ''' The third arguments match Empty field by field, including String.Empty for the order text.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._vendorEntityStandardOrderID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorEntityStandardOrderID", Long.MinValue)
        Me._standardOrder = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "StandardOrder", String.Empty)
        Me._vendorID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
        Me._entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        Me._orderClassID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderClassID", Integer.MinValue)
    End Sub ' end sub new

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' DebuggerBrowsable Never hides the backing fields, so debugger windows show only the
    ''' properties.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _vendorEntityStandardOrderID As Long
    Public Overridable Property VendorEntityStandardOrderID() As Long
        Get
            Return _vendorEntityStandardOrderID
        End Get
        Set(ByVal value As Long)
            _vendorEntityStandardOrderID = value
            ' Every setter drops the Items cache; a setter that skipped this would leave Items
            ' returning stale values.
            Me._items = Nothing
        End Set
    End Property ' end Property VendorEntityStandardOrderID

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _standardOrder As String
    Public Overridable Property StandardOrder() As String
        Get
            Return _standardOrder
        End Get
        Set(ByVal value As String)
            _standardOrder = value
            Me._items = Nothing
        End Set
    End Property ' end Property StandardOrder

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _vendorID As Long
    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long)
            _vendorID = value
            Me._items = Nothing
        End Set
    End Property ' end Property VendorID

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _entityID As Long
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            Me._items = Nothing
        End Set
    End Property ' end Property EntityID

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _orderClassID As Integer
    Public Overridable Property OrderClassID() As Integer
        Get
            Return _orderClassID
        End Get
        Set(ByVal value As Integer)
            _orderClassID = value
            Me._items = Nothing
        End Set
    End Property ' end Property OrderClassID

    ''' <summary>
    ''' Nothing until Items first builds it, and again after any property change.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built from the field values at this moment; changing its entries
            ' does not update the properties.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("VendorEntityStandardOrderID", Me._vendorEntityStandardOrderID)
                Me._items.Add("StandardOrder", Me._standardOrder)
                Me._items.Add("VendorID", Me._vendorID)
                Me._items.Add("EntityID", Me._entityID)
                Me._items.Add("OrderClassID", Me._orderClassID)
            End If
            Return Me._items
        End Get
    End Property

    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private Shared _empty As StandardOrder
    Public Shared ReadOnly Property Empty() As StandardOrder
        Get
            ' Built on first access and shared thereafter, so properties set on it are visible to
            ' every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New StandardOrder()
                With emptyInstance
                    .VendorEntityStandardOrderID = Long.MinValue
                    ' Inside the With block this refers to the property, assigning it an empty
                    ' string, not to the class.
                    .StandardOrder = String.Empty
                    .VendorID = Long.MinValue
                    .EntityID = Long.MinValue
                    .OrderClassID = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Public Shared Methods"

    ''' <summary>
    ''' Looks up each property by name with reflection on every call; renaming a property without
    ''' updating its string makes GetProperty return Nothing for that entry.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim _info As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection
        ' GetType here names the class, not the StandardOrder property of the same name.
        Dim tp As Type = GetType(StandardOrder)
        _info.Add(tp.GetProperty("VendorEntityStandardOrderID"))
        _info.Add(tp.GetProperty("StandardOrder"))
        _info.Add(tp.GetProperty("VendorID"))
        _info.Add(tp.GetProperty("EntityID"))
        _info.Add(tp.GetProperty("OrderClassID"))
        Return _info
    End Function

    ''' <summary>
    ''' Alias for the full list; StandardOrderList.CreateReader hands it to
    ''' MxBusinessObjectDataReader.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class ' end class StandardOrder
