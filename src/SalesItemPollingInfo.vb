' Holds one sales item record as sixteen properties that can be filled from explicit arguments,
' from the current row of a data reader, or from a name-keyed dictionary. Each setter stores a
' value only when it differs from the current one. It then drops the cached name-to-value
' dictionary that Items builds and passes the property's name to the base class's
' OnPropertyChanged. Items and PropertyInformation list the same property names in the same order,
' so code that pairs values with property metadata relies on both lists staying in step. A shared
' Empty instance fills every field with String.Empty, Nothing or the type's MinValue.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Reflection

''' <summary>
''' Serializable marks the type for .NET runtime serialization; no field carries NonSerialized, so
''' the cached _items dictionary is included along with the data fields.
''' </summary>
<Serializable()> Public Class SalesItemPollingInfo
    Inherits EntityBase

    ''' <summary>
    ''' Every property follows one setter pattern: compare, assign, clear the Items cache, then
    ''' notify. Adding or renaming a property means updating the constructors, Items, Empty and
    ''' PropertyInformation together, since each lists the fields by hand.
    ''' </summary>
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so this reads as three cases: the old value is
            ' Nothing and the new one is set; the new one is set and differs from the old; or the
            ' new one is Nothing and the old is set. The first case short-circuits before
            ' _itemCode.Equals could run on Nothing. String.Equals is ordinal and case-sensitive,
            ' so changing "abc" to "ABC" counts as a change, while assigning an equal string does
            ' nothing.
            If ((_itemCode Is Nothing) AndAlso (Not Value Is Nothing) OrElse (Not Value Is Nothing) AndAlso (Not _itemCode.Equals(Value)) OrElse (Value Is Nothing) AndAlso (Not _itemCode Is Nothing)) Then
                _itemCode = Value
                ' Clearing the cache makes the next read of Items rebuild it from the fields, so
                ' it does not report a value replaced by this setter.
                _items = Nothing
                ' The field is already updated at this point, so a handler that reads the property
                ' sees the new value.
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _itemCode As String

    Public Overridable Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal Value As String)
            If ((_type Is Nothing) AndAlso (Not Value Is Nothing) OrElse (Not Value Is Nothing) AndAlso (Not _type.Equals(Value)) OrElse (Value Is Nothing) AndAlso (Not _type Is Nothing)) Then
                _type = Value
                _items = Nothing
                OnPropertyChanged("Type")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _type As String

    Public Overridable Property SalesCategoryID() As Long
        Get
            Return _salesCategoryID
        End Get
        Set(ByVal Value As Long)
            ' For a value type, CObj always boxes to a non-Nothing object, so the Nothing checks
            ' never match and the test reduces to Not _salesCategoryID.Equals(Value). For example,
            ' a field holding 0 set to 5 changes and notifies, and setting it to 5 again does
            ' nothing.
            If (CObj(_salesCategoryID) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _salesCategoryID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_salesCategoryID) Is Nothing) Then
                _salesCategoryID = Value
                _items = Nothing
                OnPropertyChanged("SalesCategoryID")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _salesCategoryID As Long

    Public Overridable Property InventoryLink() As String
        Get
            Return _inventoryLink
        End Get
        Set(ByVal Value As String)
            If ((_inventoryLink Is Nothing) AndAlso (Not Value Is Nothing) OrElse (Not Value Is Nothing) AndAlso (Not _inventoryLink.Equals(Value)) OrElse (Value Is Nothing) AndAlso (Not _inventoryLink Is Nothing)) Then
                _inventoryLink = Value
                _items = Nothing
                OnPropertyChanged("InventoryLink")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _inventoryLink As String

    Public Overridable Property InventoryLinkID() As Nullable(Of Long)
        Get
            Return _inventoryLinkID
        End Get
        Set(ByVal Value As Nullable(Of Long))
            ' A change is detected when the old value is empty and the new one has a value, or
            ' when the old value is set and the boxed new value does not equal it. Boxing an empty
            ' Nullable gives Nothing, and Long.Equals(Nothing) is False, so clearing 7 to Nothing
            ' counts as a change; Nothing to Nothing and 7 to 7 do not.
            If (((Not _inventoryLinkID.HasValue) AndAlso (Value.HasValue)) OrElse ((_inventoryLinkID.HasValue) AndAlso (Not _inventoryLinkID.Value.Equals(CObj(Value))))) Then
                _inventoryLinkID = Value
                _items = Nothing
                OnPropertyChanged("InventoryLinkID")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _inventoryLinkID As Nullable(Of Long)

    Public Overridable Property SalesUnit() As String
        Get
            Return _salesUnit
        End Get
        Set(ByVal Value As String)
            If ((_salesUnit Is Nothing) AndAlso (Not Value Is Nothing) OrElse (Not Value Is Nothing) AndAlso (Not _salesUnit.Equals(Value)) OrElse (Value Is Nothing) AndAlso (Not _salesUnit Is Nothing)) Then
                _salesUnit = Value
                _items = Nothing
                OnPropertyChanged("SalesUnit")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _salesUnit As String

    Public Overridable Property SalesUnitAmount() As Double
        Get
            Return _salesUnitAmount
        End Get
        Set(ByVal Value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning Double.NaN twice raises only
            ' one notification; other values compare exactly, so 0.1 + 0.2 is a change from 0.3.
            If (CObj(_salesUnitAmount) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _salesUnitAmount.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_salesUnitAmount) Is Nothing) Then
                _salesUnitAmount = Value
                _items = Nothing
                OnPropertyChanged("SalesUnitAmount")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _salesUnitAmount As Double

    Public Overridable Property ItemClassID() As Nullable(Of Long)
        Get
            Return _itemClassID
        End Get
        Set(ByVal Value As Nullable(Of Long))
            If (((Not _itemClassID.HasValue) AndAlso (Value.HasValue)) OrElse ((_itemClassID.HasValue) AndAlso (Not _itemClassID.Value.Equals(CObj(Value))))) Then
                _itemClassID = Value
                _items = Nothing
                OnPropertyChanged("ItemClassID")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _itemClassID As Nullable(Of Long)

    Public Overridable Property PerformVarianceAnalysis() As Nullable(Of Integer)
        Get
            Return _performVarianceAnalysis
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            If (((Not _performVarianceAnalysis.HasValue) AndAlso (Value.HasValue)) OrElse ((_performVarianceAnalysis.HasValue) AndAlso (Not _performVarianceAnalysis.Value.Equals(CObj(Value))))) Then
                _performVarianceAnalysis = Value
                _items = Nothing
                OnPropertyChanged("PerformVarianceAnalysis")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _performVarianceAnalysis As Nullable(Of Integer)

    Public Overridable Property CountsAsItem() As Integer
        Get
            Return _countsAsItem
        End Get
        Set(ByVal Value As Integer)
            If (CObj(_countsAsItem) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _countsAsItem.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_countsAsItem) Is Nothing) Then
                _countsAsItem = Value
                _items = Nothing
                OnPropertyChanged("CountsAsItem")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _countsAsItem As Integer

    Public Overridable Property NoOfCovers() As Double
        Get
            Return _noOfCovers
        End Get
        Set(ByVal Value As Double)
            If (CObj(_noOfCovers) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _noOfCovers.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_noOfCovers) Is Nothing) Then
                _noOfCovers = Value
                _items = Nothing
                OnPropertyChanged("NoOfCovers")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _noOfCovers As Double

    Public Overridable Property ItemSalesCategory() As String
        Get
            Return _itemSalesCategory
        End Get
        Set(ByVal Value As String)
            If ((_itemSalesCategory Is Nothing) AndAlso (Not Value Is Nothing) OrElse (Not Value Is Nothing) AndAlso (Not _itemSalesCategory.Equals(Value)) OrElse (Value Is Nothing) AndAlso (Not _itemSalesCategory Is Nothing)) Then
                _itemSalesCategory = Value
                _items = Nothing
                OnPropertyChanged("ItemSalesCategory")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _itemSalesCategory As String

    Public Overridable Property ApplyGST() As Integer
        Get
            Return _applyGST
        End Get
        Set(ByVal Value As Integer)
            If (CObj(_applyGST) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _applyGST.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_applyGST) Is Nothing) Then
                _applyGST = Value
                _items = Nothing
                OnPropertyChanged("ApplyGST")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _applyGST As Integer

    Public Overridable Property BasketCategoryValueId() As Nullable(Of Integer)
        Get
            Return _basketCategoryValueId
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            ' This uses the same Nullable test as InventoryLinkID; Integer.Equals against the
            ' boxed Nullable(Of Integer) is True only when the new value holds the same Integer.
            If (((Not _basketCategoryValueId.HasValue) AndAlso (Value.HasValue)) OrElse ((_basketCategoryValueId.HasValue) AndAlso (Not _basketCategoryValueId.Value.Equals(CObj(Value))))) Then
                _basketCategoryValueId = Value
                _items = Nothing
                OnPropertyChanged("BasketCategoryValueId")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _basketCategoryValueId As Nullable(Of Integer)

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            If ((_description Is Nothing) AndAlso (Not Value Is Nothing) OrElse (Not Value Is Nothing) AndAlso (Not _description.Equals(Value)) OrElse (Value Is Nothing) AndAlso (Not _description Is Nothing)) Then
                _description = Value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _description As String

    Public Overridable Property BreakSetID() As Integer
        Get
            Return _breakSetID
        End Get
        Set(ByVal Value As Integer)
            If (CObj(_breakSetID) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _breakSetID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_breakSetID) Is Nothing) Then
                _breakSetID = Value
                _items = Nothing
                OnPropertyChanged("BreakSetID")
            End If
        End Set
    End Property
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private _breakSetID As Integer

    ''' <summary>
    ''' Every field stays at its type default: Nothing for strings and nullables, 0 for numbers.
    ''' Empty starts from this constructor and then sets its values through the setters.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Fields are assigned directly rather than through the setters, so no change notification is
    ''' raised and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal itemCode As String, ByVal type As String, ByVal salesCategoryID As Long, ByVal inventoryLink As String, ByVal inventoryLinkID As Nullable(Of Long), ByVal salesUnit As String, ByVal salesUnitAmount As Double, ByVal itemClassID As Nullable(Of Long), ByVal performVarianceAnalysis As Nullable(Of Integer), ByVal countsAsItem As Integer, ByVal noOfCovers As Double, ByVal itemSalesCategory As String, ByVal applyGST As Integer, ByVal basketCategoryValueId As Nullable(Of Integer), ByVal description As String, ByVal breakSetID As Integer)
        _itemCode = itemCode
        _type = type
        _salesCategoryID = salesCategoryID
        _inventoryLink = inventoryLink
        _inventoryLinkID = inventoryLinkID
        _salesUnit = salesUnit
        _salesUnitAmount = salesUnitAmount
        _itemClassID = itemClassID
        _performVarianceAnalysis = performVarianceAnalysis
        _countsAsItem = countsAsItem
        _noOfCovers = noOfCovers
        _itemSalesCategory = itemSalesCategory
        _applyGST = applyGST
        _basketCategoryValueId = basketCategoryValueId
        _description = description
        _breakSetID = breakSetID
    End Sub

    ''' <summary>
    ''' Reads the reader's current row and then closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on; Read is never called here, so the caller must
    ''' advance the reader first. Pass closeAfterRead as False when building several entities from
    ''' one reader. Fields are assigned directly, so no notifications are raised.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The third argument is the fallback handed to DataHelper: Nothing for strings and
        ' nullables, MinValue for non-nullable numbers. These match the values Empty uses, except
        ' that Empty uses String.Empty for strings.
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _type = DataHelper.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
        _salesCategoryID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesCategoryID", Long.MinValue)
        _inventoryLink = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryLink", Nothing)
        _inventoryLinkID = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "InventoryLinkID", Nothing)
        _salesUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
        _salesUnitAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesUnitAmount", Double.MinValue)
        _itemClassID = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "ItemClassID", Nothing)
        _performVarianceAnalysis = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "PerformVarianceAnalysis", Nothing)
        _countsAsItem = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CountsAsItem", Integer.MinValue)
        _noOfCovers = DataHelper.TryGetValueFromReader(Of Double)(reader, "NoOfCovers", Double.MinValue)
        _itemSalesCategory = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemSalesCategory", Nothing)
        _applyGST = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ApplyGST", Integer.MinValue)
        _basketCategoryValueId = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "BasketCategoryValueId", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _breakSetID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "BreakSetID", Integer.MinValue)
        ' This runs only after all sixteen reads. With closeAfterRead False, the reader stays open
        ' on the same row for the caller.
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keys are the same names Items produces, so an Items dictionary, which implements
    ''' IDictionary, can be passed back in to rebuild an entity with the same values.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Unlike the reader constructor, string fields fall back to String.Empty here rather than
        ' Nothing. An entity built from a dictionary and one built from a reader can therefore
        ' hold different values for the same missing string.
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _type = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
        _salesCategoryID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesCategoryID", Long.MinValue)
        _inventoryLink = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryLink", String.Empty)
        _inventoryLinkID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "InventoryLinkID", Nothing)
        _salesUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", String.Empty)
        _salesUnitAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesUnitAmount", Double.MinValue)
        _itemClassID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "ItemClassID", Nothing)
        _performVarianceAnalysis = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "PerformVarianceAnalysis", Nothing)
        _countsAsItem = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CountsAsItem", Integer.MinValue)
        _noOfCovers = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "NoOfCovers", Double.MinValue)
        _itemSalesCategory = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemSalesCategory", String.Empty)
        _applyGST = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ApplyGST", Integer.MinValue)
        _basketCategoryValueId = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "BasketCategoryValueId", Nothing)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _breakSetID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "BreakSetID", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' XmlIgnore keeps this computed view out of XML serialization. The dictionary is built on
    ''' first read and cached in _items, and every setter sets _items to Nothing so the next read
    ''' rebuilds it. Callers receive the cached instance itself, so editing it does not change the
    ''' fields, and those edits are lost once a setter clears the cache.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Type", _type)
                _items.Add("SalesCategoryID", _salesCategoryID)
                _items.Add("InventoryLink", _inventoryLink)
                ' An empty Nullable boxes to Nothing, so this entry holds Nothing rather than a
                ' Nullable with no value; a set value appears as a boxed Long.
                _items.Add("InventoryLinkID", _inventoryLinkID)
                _items.Add("SalesUnit", _salesUnit)
                _items.Add("SalesUnitAmount", _salesUnitAmount)
                _items.Add("ItemClassID", _itemClassID)
                _items.Add("PerformVarianceAnalysis", _performVarianceAnalysis)
                _items.Add("CountsAsItem", _countsAsItem)
                _items.Add("NoOfCovers", _noOfCovers)
                _items.Add("ItemSalesCategory", _itemSalesCategory)
                _items.Add("ApplyGST", _applyGST)
                _items.Add("BasketCategoryValueId", _basketCategoryValueId)
                _items.Add("Description", _description)
                _items.Add("BreakSetID", _breakSetID)
            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Cache for Items; Nothing means the next read must rebuild it from the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Returns one shared instance that is built on first access and reused afterwards. Any caller
    ''' that changes its properties changes what every later caller gets.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemPollingInfo
        Get
            If (_empty Is Nothing) Then
                _empty = New SalesItemPollingInfo
                ' Values go through the setters starting from the default constructor, so only
                ' fields whose new value differs from the type default trigger a change. ItemCode
                ' goes from Nothing to String.Empty and SalesCategoryID from 0 to Long.MinValue,
                ' and both notify; InventoryLinkID stays Nothing and raises nothing.
                With _empty
                    .ItemCode = String.Empty
                    .Type = String.Empty
                    .SalesCategoryID = Long.MinValue
                    .InventoryLink = String.Empty
                    .InventoryLinkID = Nothing
                    .SalesUnit = String.Empty
                    .SalesUnitAmount = Double.MinValue
                    .ItemClassID = Nothing
                    .PerformVarianceAnalysis = Nothing
                    .CountsAsItem = Integer.MinValue
                    .NoOfCovers = Double.MinValue
                    .ItemSalesCategory = String.Empty
                    .ApplyGST = Integer.MinValue
                    .BasketCategoryValueId = Nothing
                    .Description = String.Empty
                    .BreakSetID = Integer.MinValue
                End With
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Backing field for Empty, shared by all instances; it stays Nothing until Empty is first
    ''' read.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> Private Shared _empty As SalesItemPollingInfo

    ''' <summary>
    ''' Builds a new collection by reflection on every call, listing the properties in the same
    ''' order as Items. Type.GetProperty returns Nothing for a name that no longer exists, so
    ''' renaming a property without updating its string here passes Nothing to coll.Add instead of
    ''' failing at the lookup.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim coll As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As System.Type = GetType(SalesItemPollingInfo)
        coll.Add(t.GetProperty("ItemCode"))
        coll.Add(t.GetProperty("Type"))
        coll.Add(t.GetProperty("SalesCategoryID"))
        coll.Add(t.GetProperty("InventoryLink"))
        coll.Add(t.GetProperty("InventoryLinkID"))
        coll.Add(t.GetProperty("SalesUnit"))
        coll.Add(t.GetProperty("SalesUnitAmount"))
        coll.Add(t.GetProperty("ItemClassID"))
        coll.Add(t.GetProperty("PerformVarianceAnalysis"))
        coll.Add(t.GetProperty("CountsAsItem"))
        coll.Add(t.GetProperty("NoOfCovers"))
        coll.Add(t.GetProperty("ItemSalesCategory"))
        coll.Add(t.GetProperty("ApplyGST"))
        coll.Add(t.GetProperty("BasketCategoryValueId"))
        coll.Add(t.GetProperty("Description"))
        coll.Add(t.GetProperty("BreakSetID"))
        Return coll
    End Function

    ''' <summary>
    ''' Forwards to PropertyInformation, so a caller asking for the reader layout gets exactly the
    ''' same properties in the same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return SalesItemPollingInfo.PropertyInformation
    End Function

End Class
