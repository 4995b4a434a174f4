' Represents one row of a stock count import: an item code and ID, counted quantities in box,
' inner, unit4 and inventory units with their unit names, a count location text and an entity
' location ID. Instances are filled in one of five ways: through the property setters, by direct
' field assignment from arguments, from a data reader's named columns, from a dictionary's keys,
' or by copying another instance. Each setter that really changes a value clears the cached Items
' dictionary and calls OnPropertyChanged, so Items is rebuilt from the current fields on its next
' read. Empty and PropertyInformation are shared helpers that work with the same twelve values in
' one fixed order.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Constants
Imports System.Xml.Serialization

''' <summary>
''' Marked Serializable, so binary serialization sees its fields; Items is kept out of XML
''' serialization separately.
''' </summary>
<System.Serializable()> Public Class StockCountItemImport
    Inherits Brinofen.Common.Domain.EntityBase

    ''' <summary>
    ''' Goes through the setters, not the fields, so each argument that differs from the field
    ''' default (0 or Nothing) raises a change notification. For example, New(5, 0, Nothing)
    ''' notifies only for ItemID, because 0 and Nothing already match the defaults.
    ''' </summary>
    Sub New(ByVal itemID As Long, ByVal inventoryUnitQty As Double, ByVal inventoryUnit As String)
        Me.ItemID = itemID
        Me.InventoryUnitQty = inventoryUnitQty
        Me.InventoryUnit = inventoryUnit
    End Sub
    ''' <summary>
    ''' Hides the backing field from debugger windows so that only the property shows; every other
    ''' field marked this way follows the same pattern.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemCode As String

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' The three-part test treats Nothing as a value of its own. Nothing to "A" passes the
            ' first part, and short-circuiting stops Equals from being called on a Nothing field.
            ' "A" to "B" passes the second part, and "A" to Nothing passes the third. Nothing to
            ' Nothing or "A" to "A" passes none. The comparison is case-sensitive, so "abc" to
            ' "ABC" counts as a change. The other string setters copy this test.
            If Me._itemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._itemCode.Equals(value) OrElse value Is Nothing AndAlso Me._itemCode IsNot Nothing) Then
                Me._itemCode = value
                Me._items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _boxQty As Double = 0


    Public Overridable Property BoxQty() As Double
        Get
            Return _boxQty
        End Get
        Set(ByVal value As Double)
            ' A boxed Double is never Nothing, so the whole test reduces to Not
            ' _boxQty.Equals(value). Because Double.Equals treats NaN as equal to NaN, and 0.0 as
            ' equal to -0.0, setting either of those again raises no notification. InnerQty,
            ' Unit4Qty and InventoryUnitQty behave the same way.
            If CObj(Me._boxQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._boxQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._boxQty) IsNot Nothing) Then
                Me._boxQty = value
                Me._items = Nothing
                OnPropertyChanged("BoxQty")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _innerQty As Double = 0


    Public Overridable Property InnerQty() As Double
        Get
            Return _innerQty
        End Get
        Set(ByVal value As Double)
            If CObj(Me._innerQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._innerQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._innerQty) IsNot Nothing) Then
                Me._innerQty = value
                Me._items = Nothing
                OnPropertyChanged("InnerQty")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _unit4Qty As Double = 0


    Public Overridable Property Unit4Qty() As Double
        Get
            Return _unit4Qty
        End Get
        Set(ByVal value As Double)
            If CObj(Me._unit4Qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._unit4Qty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._unit4Qty) IsNot Nothing) Then
                Me._unit4Qty = value
                Me._items = Nothing
                OnPropertyChanged("Unit4Qty")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _inventoryUnitQty As Double = 0


    Public Overridable Property InventoryUnitQty() As Double
        Get
            Return _inventoryUnitQty
        End Get
        Set(ByVal value As Double)
            ' Only this quantity and InventoryUnit can be set by the short constructor, which sets
            ' them through their setters.
            If CObj(Me._inventoryUnitQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._inventoryUnitQty.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._inventoryUnitQty) IsNot Nothing) Then
                Me._inventoryUnitQty = value
                Me._items = Nothing
                OnPropertyChanged("InventoryUnitQty")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _boxUnit As String

    Public Overridable Property BoxUnit() As String
        Get
            Return _boxUnit
        End Get
        Set(ByVal value As String)
            If Me._boxUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._boxUnit.Equals(value) OrElse value Is Nothing AndAlso Me._boxUnit IsNot Nothing) Then
                Me._boxUnit = value
                Me._items = Nothing
                OnPropertyChanged("BoxUnit")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _innerUnit As String

    Public Overridable Property InnerUnit() As String
        Get
            Return _innerUnit
        End Get
        Set(ByVal value As String)
            If Me._innerUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._innerUnit.Equals(value) OrElse value Is Nothing AndAlso Me._innerUnit IsNot Nothing) Then
                Me._innerUnit = value
                Me._items = Nothing
                OnPropertyChanged("InnerUnit")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _unit4Unit As String

    Public Overridable Property Unit4Unit() As String
        Get
            Return _unit4Unit
        End Get
        Set(ByVal value As String)
            If Me._unit4Unit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._unit4Unit.Equals(value) OrElse value Is Nothing AndAlso Me._unit4Unit IsNot Nothing) Then
                Me._unit4Unit = value
                Me._items = Nothing
                OnPropertyChanged("Unit4Unit")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _inventoryUnit As String

    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            If Me._inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._inventoryUnit.Equals(value) OrElse value Is Nothing AndAlso Me._inventoryUnit IsNot Nothing) Then
                Me._inventoryUnit = value
                Me._items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemCountLocation As String

    Public Overridable Property ItemCountLocation() As String
        Get
            Return _itemCountLocation
        End Get
        Set(ByVal value As String)
            ' A free-text location, held apart from the numeric EntityLocationID; the two are set
            ' independently and nothing here keeps them in step.
            If Me._itemCountLocation Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not Me._itemCountLocation.Equals(value) OrElse value Is Nothing AndAlso Me._itemCountLocation IsNot Nothing) Then
                Me._itemCountLocation = value
                Me._items = Nothing
                OnPropertyChanged("ItemCountLocation")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemID As Long = 0


    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            ' As with the Double setters, the Nothing checks on a boxed Long are always false, so
            ' only a differing number counts as a change.
            If CObj(Me._itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._itemID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._itemID) IsNot Nothing) Then
                Me._itemID = value
                Me._items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityLocationID As Long

    ''' <summary>
    ''' The field has no initializer, so the parameterless constructor leaves it at 0. The reader
    ''' and dictionary constructors and Empty instead use Int64.MinValue as the fallback, so code
    ''' that tests for a missing location must know which path built the instance.
    ''' </summary>
    Public Overridable Property EntityLocationID() As Long
        Get
            Return _entityLocationID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._entityLocationID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not Me._entityLocationID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(Me._entityLocationID) IsNot Nothing) Then
                Me._entityLocationID = value
                Me._items = Nothing
                OnPropertyChanged("EntityLocationID")
            End If
        End Set
    End Property
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly, so no notifications are raised. _items stays Nothing,
    ''' and the first read of Items builds the dictionary from these values.
    ''' </summary>
    Public Sub New(ByVal itemCode As String, _
                ByVal boxQty As Double, _
                ByVal innerQty As Double, _
                ByVal unit4Qty As Double, _
                ByVal inventoryUnitQty As Double, _
                ByVal boxUnit As String, _
                ByVal innerUnit As String, _
                ByVal unit4Unit As String, _
                ByVal inventoryUnit As String, _
                ByVal itemCountLocation As String, _
                ByVal itemID As Long, _
                ByVal entityLocationID As Long)
        Me._itemCode = itemCode
        Me._boxQty = boxQty
        Me._innerQty = innerQty
        Me._unit4Qty = unit4Qty
        Me._inventoryUnitQty = inventoryUnitQty
        Me._boxUnit = boxUnit
        Me._innerUnit = innerUnit
        Me._unit4Unit = unit4Unit
        Me._inventoryUnit = inventoryUnit
        Me._itemCountLocation = itemCountLocation
        Me._itemID = itemID
        Me._entityLocationID = entityLocationID
    End Sub

    ''' <summary>
    ''' Closes the reader after reading the row, so a caller that still needs the reader for more
    ''' rows must use the two-argument overload with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each column is read by name, with the third argument as the fallback. String fallbacks
        ' are Nothing here, while the dictionary constructor uses String.Empty, so the two sources
        ' can leave different values for the same absent text.
        Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", CType(Nothing, String))
        Me._boxQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "BoxQty", CType(0, Double))
        Me._innerQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "InnerQty", CType(0, Double))
        Me._unit4Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Unit4Qty", CType(0, Double))
        Me._inventoryUnitQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "InventoryUnitQty", CType(0, Double))
        Me._boxUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "BoxUnit", CType(Nothing, String))
        Me._innerUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InnerUnit", CType(Nothing, String))
        Me._unit4Unit = DataHelper.TryGetValueFromReader(Of String)(reader, "Unit4Unit", CType(Nothing, String))
        Me._inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", CType(Nothing, String))
        Me._itemCountLocation = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCountLocation", CType(Nothing, String))
        Me._itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", CType(0, Long))
        ' ItemID falls back to 0 but EntityLocationID falls back to Int64.MinValue, matching
        ' Empty.
        Me._entityLocationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityLocationID", System.Int64.MinValue)
        ' Closing happens only after all twelve fields are read. Moving it earlier would break the
        ' remaining reads.
        If closeAfterRead Then
          reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key names as Items, so a dictionary taken from Items can be passed back in
    ''' here to rebuild an equal set of field values. Notifications are not raised, because fields
    ''' are assigned directly.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Text fallbacks are String.Empty, the same values Empty uses, so absent text keys give ""
        ' rather than Nothing.
        Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        Me._boxQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BoxQty", CType(0, Double))
        Me._innerQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "InnerQty", CType(0, Double))
        Me._unit4Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Unit4Qty", CType(0, Double))
        Me._inventoryUnitQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "InventoryUnitQty", CType(0, Double))
        Me._boxUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BoxUnit", String.Empty)
        Me._innerUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InnerUnit", String.Empty)
        Me._unit4Unit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Unit4Unit", String.Empty)
        Me._inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        Me._itemCountLocation = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCountLocation", String.Empty)
        Me._itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", CType(0, Long))
        Me._entityLocationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityLocationID", System.Int64.MinValue)
    End Sub
    ''' <summary>
    ''' Copies through the setters, so each value that differs from a field default raises a
    ''' notification on the new instance. The source's cached Items is not shared; the copy builds
    ''' its own. Passing Nothing as source throws a NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(ByVal source As StockCountItemImport)
      '--Copy Constructor
      Me.ItemCode = source.ItemCode
      Me.BoxQty = source.BoxQty
      Me.InnerQty = source.InnerQty
      Me.Unit4Qty = source.Unit4Qty
      Me.InventoryUnitQty = source.InventoryUnitQty
      Me.BoxUnit = source.BoxUnit
      Me.InnerUnit = source.InnerUnit
      Me.Unit4Unit = source.Unit4Unit
      Me.InventoryUnit = source.InventoryUnit
      Me.ItemCountLocation = source.ItemCountLocation
      Me.ItemID = source.ItemID
      Me.EntityLocationID = source.EntityLocationID
    End Sub
    ''' <summary>
    ''' Lazily built snapshot of the twelve values, reset to Nothing by any setter that changes a
    ''' value.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization; it can always be rebuilt
    ''' from the fields.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built only when the cache is empty. The same instance is then
            ' returned until a setter clears it, so callers that edit the returned dictionary
            ' change what later readers see, but not the fields. Values are boxed copies of the
            ' fields at build time. For example, after BoxQty = 3, the next read rebuilds the
            ' dictionary with BoxQty mapped to 3.0.
            If Me._items Is Nothing Then
                Me._items = New System.Collections.Generic.Dictionary(Of String, Object)()
                Me._items.Add("ItemCode", Me._itemCode)
                Me._items.Add("BoxQty", Me._boxQty)
                Me._items.Add("InnerQty", Me._innerQty)
                Me._items.Add("Unit4Qty", Me._unit4Qty)
                Me._items.Add("InventoryUnitQty", Me._inventoryUnitQty)
                Me._items.Add("BoxUnit", Me._boxUnit)
                Me._items.Add("InnerUnit", Me._innerUnit)
                Me._items.Add("Unit4Unit", Me._unit4Unit)
                Me._items.Add("InventoryUnit", Me._inventoryUnit)
                Me._items.Add("ItemCountLocation", Me._itemCountLocation)
                Me._items.Add("ItemID", Me._itemID)
                Me._items.Add("EntityLocationID", Me._entityLocationID)
            End If
            Return Me._items
        End Get
    End Property
    ''' <summary>
    ''' Backing store for the shared Empty instance, created on first use.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As StockCountItemImport
    ''' <summary>
    ''' Returns one shared instance, created the first time it is read. Every caller receives the
    ''' same object, so setting a property on it changes it for all later readers of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As StockCountItemImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New StockCountItemImport()
                With emptyInstance
                    ' Set through the setters: the text properties change from Nothing to
                    ' String.Empty and raise notifications, while the zero quantities and ItemID
                    ' match their defaults and raise none.
                    .ItemCode = String.Empty
                    .BoxQty = 0
                    .InnerQty = 0
                    .Unit4Qty = 0
                    .InventoryUnitQty = 0
                    .BoxUnit = String.Empty
                    .InnerUnit = String.Empty
                    .Unit4Unit = String.Empty
                    .InventoryUnit = String.Empty
                    .ItemCountLocation = String.Empty
                    .ItemID = 0
                    ' Int64.MinValue matches the fallback used by the reader and dictionary
                    ' constructors.
                    .EntityLocationID = System.Int64.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Builds a new collection on each call, with the properties looked up by name through
    ''' reflection in the same order as Items. GetProperty returns Nothing for a name that no longer
    ''' exists, so renaming a property without updating its string here adds Nothing to the
    ''' collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim collection As PropertyInfoCollection = New PropertyInfoCollection

        With GetType(StockCountItemImport)
            collection.Add(.GetProperty("ItemCode"))
            collection.Add(.GetProperty("BoxQty"))
            collection.Add(.GetProperty("InnerQty"))
            collection.Add(.GetProperty("Unit4Qty"))
            collection.Add(.GetProperty("InventoryUnitQty"))
            collection.Add(.GetProperty("BoxUnit"))
            collection.Add(.GetProperty("InnerUnit"))
            collection.Add(.GetProperty("Unit4Unit"))
            collection.Add(.GetProperty("InventoryUnit"))
            collection.Add(.GetProperty("ItemCountLocation"))
            collection.Add(.GetProperty("ItemID"))
            collection.Add(.GetProperty("EntityLocationID"))
        End With
        Return collection
    End Function
    ''' <summary>
    ''' Returns exactly the same list as PropertyInformation, so reader-based and general property
    ''' lists cannot differ.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class
