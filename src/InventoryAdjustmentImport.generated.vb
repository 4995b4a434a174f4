' Holds one inventory adjustment import record: store, adjustment type and date, item code,
' reason, quantities, cost and units, plus resolved ids and looked-up item objects. Values come in
' through one of four constructors (none, every value, a keyed dictionary, or another instance) or
' through the property setters. Each setter writes its field only when the new value differs, then
' drops the cached Items dictionary and raises the base class's property-changed notification, so
' Items is rebuilt from the current fields on its next read. Items and the dictionary constructor
' use the same key names, and PropertyInformation returns the same nineteen properties in the same
' order as reflection metadata.
Imports RENVATEC.Utilities
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Web
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.XPath
Imports Brinofen.Common
Imports Brinofen.Common.Extensions
Imports Brinofen.Common.Data
Imports Brinofen.Common.Core
Imports Brinofen.Common.Domain
Imports System.ComponentModel

<Serializable()> _
Partial Public Class InventoryAdjustmentImport
    Inherits Brinofen.Common.Domain.EntityBase
    
    ' Fields
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
    ''' <summary>
    ''' Text of the adjustment type as read; AdjustmentProcessingType holds its resolved enum, and
    ''' the two are set independently of each other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _adjustmentType As String
    ''' <summary>
    ''' Date is a value type and is never Nothing; the default constructor leaves it at Date's
    ''' default, while the dictionary constructor and Empty use MxConstants.DATETIME_NULL.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _adjustmentDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reason As String
    ''' <summary>
    ''' The three quantities and the unit cost start at 0, the same value the dictionary constructor
    ''' passes as fallback for them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _boxQty As Single = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _innerQty As Single = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitQty As Single = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _unitCost As Single = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comment As String
    ''' <summary>
    ''' Nothing here means no store id is set; Validate reports an unknown store only when this
    ''' holds 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityId As Nullable(Of Long)
    ''' <summary>
    ''' When AdjustmentType text is present but this is Nothing, Validate reports the text as an
    ''' invalid adjustment type.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _adjustmentProcessingType As Nullable(Of StockAdjustmentType)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reasonTypeId As Nullable(Of Long)
    ''' <summary>
    ''' These four hold object references; the constructors and setters store the reference they are
    ''' given, so the same object may also be held by the caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _item As Item
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityItem As EntityItem
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItem As SalesItem
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entitySalesItem As EntitySalesItem
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _boxUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _innerUnit As String
    ''' <summary>
    ''' Backing for Empty; being Shared, one instance serves every caller once it is built.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As InventoryAdjustmentImport
    ''' <summary>
    ''' Cached snapshot behind Items; Nothing marks it as stale, and every setter assigns Nothing
    ''' after changing its field.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    
    ' Constructors
    Public Sub New()
        ' Leaves string and object fields Nothing, quantities at 0 and the date at Date's default,
        ' unlike Empty, which stores String.Empty and MxConstants.DATETIME_NULL.
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Writes the fields directly, bypassing the setters, so no values are compared and no
    ''' property-changed notification is raised; the parameters follow the same order as
    ''' PropertyInformation.
    ''' </summary>
    Public Sub New(ByVal storeNumber As String, ByVal adjustmentType As String, ByVal adjustmentDate As Date, ByVal itemCode As String, ByVal reason As String, ByVal boxQty As Single, ByVal innerQty As Single, ByVal inventoryUnitQty As Single, ByVal unitCost As Single, ByVal comment As String, ByVal entityId As Nullable(Of Long), ByVal adjustmentProcessingType As Nullable(Of StockAdjustmentType), ByVal reasonTypeId As Nullable(Of Long), ByVal item As Item, ByVal entityItem As EntityItem, ByVal salesItem As SalesItem, ByVal entitySalesItem As EntitySalesItem, ByVal boxUnit As String, ByVal innerUnit As String)
        MyBase.New
        Me._storeNumber = storeNumber
        Me._adjustmentType = adjustmentType
        Me._adjustmentDate = adjustmentDate
        Me._itemCode = itemCode
        Me._reason = reason
        Me._boxQty = boxQty
        Me._innerQty = innerQty
        Me._inventoryUnitQty = inventoryUnitQty
        Me._unitCost = unitCost
        Me._comment = comment
        Me._entityId = entityId
        Me._adjustmentProcessingType = adjustmentProcessingType
        Me._reasonTypeId = reasonTypeId
        Me._item = item
        Me._entityItem = entityItem
        Me._salesItem = salesItem
        Me._entitySalesItem = entitySalesItem
        Me._boxUnit = boxUnit
        Me._innerUnit = innerUnit
    End Sub
    
    ''' <summary>
    ''' Each value is looked up by the same key that Items writes, so an instance can be rebuilt
    ''' from another's Items dictionary, with the third argument passed as the fallback. Strings
    ''' fall back to String.Empty rather than Nothing, numbers to 0, the date to
    ''' MxConstants.DATETIME_NULL, and nullable and object fields to Nothing. Fields are written
    ''' directly, so no notification is raised.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New
        Me._storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        Me._adjustmentType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AdjustmentType", String.Empty)
        Me._adjustmentDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "AdjustmentDate", MxConstants.DATETIME_NULL)
        Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        Me._reason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reason", String.Empty)
        Me._boxQty = DataHelper.TryGetValueFromDictionary(Of Single)(dictionary, "BoxQty", 0)
        Me._innerQty = DataHelper.TryGetValueFromDictionary(Of Single)(dictionary, "InnerQty", 0)
        Me._inventoryUnitQty = DataHelper.TryGetValueFromDictionary(Of Single)(dictionary, "InventoryUnitQty", 0)
        Me._unitCost = DataHelper.TryGetValueFromDictionary(Of Single)(dictionary, "UnitCost", 0)
        Me._comment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comment", String.Empty)
        Me._entityId = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "EntityId", Nothing)
        Me._adjustmentProcessingType = DataHelper.TryGetValueFromDictionary(Of Nullable(Of StockAdjustmentType))(dictionary, "AdjustmentProcessingType", Nothing)
        Me._reasonTypeId = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "ReasonTypeId", Nothing)
        Me._item = DataHelper.TryGetValueFromDictionary(Of Item)(dictionary, "Item", CType(Nothing,Item))
        Me._entityItem = DataHelper.TryGetValueFromDictionary(Of EntityItem)(dictionary, "EntityItem", CType(Nothing,EntityItem))
        Me._salesItem = DataHelper.TryGetValueFromDictionary(Of SalesItem)(dictionary, "SalesItem", CType(Nothing,SalesItem))
        Me._entitySalesItem = DataHelper.TryGetValueFromDictionary(Of EntitySalesItem)(dictionary, "EntitySalesItem", CType(Nothing,EntitySalesItem))
        Me._boxUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BoxUnit", String.Empty)
        Me._innerUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InnerUnit", String.Empty)
    End Sub
    
    ''' <summary>
    ''' Copies through the property setters rather than the fields, so each value that differs from
    ''' the new instance's defaults raises a property-changed notification on it. Object properties
    ''' such as Item are copied as references, so both instances point at the same objects. A
    ''' Nothing source throws NullReferenceException on its first read.
    ''' </summary>
    Public Sub New(ByVal source As InventoryAdjustmentImport)
        MyBase.New
        Me.StoreNumber = source.StoreNumber
        Me.AdjustmentType = source.AdjustmentType
        Me.AdjustmentDate = source.AdjustmentDate
        Me.ItemCode = source.ItemCode
        Me.Reason = source.Reason
        Me.BoxQty = source.BoxQty
        Me.InnerQty = source.InnerQty
        Me.InventoryUnitQty = source.InventoryUnitQty
        Me.UnitCost = source.UnitCost
        Me.Comment = source.Comment
        Me.EntityId = source.EntityId
        Me.AdjustmentProcessingType = source.AdjustmentProcessingType
        Me.ReasonTypeId = source.ReasonTypeId
        Me.Item = source.Item
        Me.EntityItem = source.EntityItem
        Me.SalesItem = source.SalesItem
        Me.EntitySalesItem = source.EntitySalesItem
        Me.BoxUnit = source.BoxUnit
        Me.InnerUnit = source.InnerUnit
    End Sub
    
    ' Properties
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read and held until a setter resets it. The same dictionary is
            ' returned each time, so a caller's changes to it last until then. Every property
            ' setter resets it when its value changes.
            If (Me._items Is Nothing) Then
                ' Each key is the property name, the same keys the dictionary constructor reads,
                ' so passing this dictionary to that constructor gives an instance with the same
                ' values. Single and Date values are boxed copies taken at build time.
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("StoreNumber", Me._storeNumber)
                Me._items.Add("AdjustmentType", Me._adjustmentType)
                Me._items.Add("AdjustmentDate", Me._adjustmentDate)
                Me._items.Add("ItemCode", Me._itemCode)
                Me._items.Add("Reason", Me._reason)
                Me._items.Add("BoxQty", Me._boxQty)
                Me._items.Add("InnerQty", Me._innerQty)
                Me._items.Add("InventoryUnitQty", Me._inventoryUnitQty)
                Me._items.Add("UnitCost", Me._unitCost)
                Me._items.Add("Comment", Me._comment)
                Me._items.Add("EntityId", Me._entityId)
                Me._items.Add("AdjustmentProcessingType", Me._adjustmentProcessingType)
                Me._items.Add("ReasonTypeId", Me._reasonTypeId)
                Me._items.Add("Item", Me._item)
                Me._items.Add("EntityItem", Me._entityItem)
                Me._items.Add("SalesItem", Me._salesItem)
                Me._items.Add("EntitySalesItem", Me._entitySalesItem)
                Me._items.Add("BoxUnit", Me._boxUnit)
                Me._items.Add("InnerUnit", Me._innerUnit)
            End If
            Return Me._items
        End Get
    End Property
    
    ''' <summary>
    ''' Built on the first read and returned unchanged on every later read. It is filled through the
    ''' setters, so it stores String.Empty and MxConstants.DATETIME_NULL where the default
    ''' constructor would leave Nothing and Date's default. Its properties stay writable, so a value
    ''' set on it is seen by every later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As InventoryAdjustmentImport
        Get
            If (InventoryAdjustmentImport._empty Is Nothing) Then
                InventoryAdjustmentImport._empty = New InventoryAdjustmentImport()
                With InventoryAdjustmentImport._empty
                    ' Each assignment goes through a setter, so while it is being built this
                    ' instance raises notifications and clears its own Items cache for every value
                    ' that differs from its defaults.
                    .StoreNumber = String.Empty
                    .AdjustmentType = String.Empty
                    .AdjustmentDate = MxConstants.DATETIME_NULL
                    .ItemCode = String.Empty
                    .Reason = String.Empty
                    .BoxQty = 0
                    .InnerQty = 0
                    .InventoryUnitQty = 0
                    .UnitCost = 0
                    .Comment = String.Empty
                    .EntityId = Nothing
                    .AdjustmentProcessingType = Nothing
                    .ReasonTypeId = Nothing
                    .Item = Nothing
                    .EntityItem = Nothing
                    .SalesItem = Nothing
                    .EntitySalesItem = Nothing
                    .BoxUnit = String.Empty
                    .InnerUnit = String.Empty
                End With
            End If
            Return InventoryAdjustmentImport._empty
        End Get
    End Property
    
    Public Overridable Property StoreNumber() As String
        Get
            Return Me._storeNumber
        End Get
        Set
            ' This change test is used by every String and object setter. It passes when exactly
            ' one side is Nothing, or when both are set and the old value's Equals returns false;
            ' Equals is never called on Nothing. For strings, Equals is ordinal and
            ' case-sensitive, so changing "a1" to "A1" counts as a change, while Nothing to
            ' Nothing does not.
            If ((((Me._storeNumber Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._storeNumber.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._storeNumber) Is Nothing))) Then
                Me._storeNumber = value
                ' The field is set before the event, so handlers read the new value. Items is
                ' reset before the event too, so a handler that reads Items during it sees the
                ' new value.
                Me._items = nothing
                Me.OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same change test as StoreNumber. Validate reports an empty value as missing, and when this
    ''' is set it also requires AdjustmentProcessingType.
    ''' </summary>
    Public Overridable Property AdjustmentType() As String
        Get
            Return Me._adjustmentType
        End Get
        Set
            If ((((Me._adjustmentType Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._adjustmentType.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._adjustmentType) Is Nothing))) Then
                Me._adjustmentType = value
                Me._items = nothing
                Me.OnPropertyChanged("AdjustmentType")
            End If
        End Set
    End Property
    
    Public Overridable Property AdjustmentDate() As Date
        Get
            Return Me._adjustmentDate
        End Get
        Set
            ' CType to Object boxes the Date, which is never Nothing, so every Nothing clause is
            ' false and the test reduces to Not Equals. DateTime.Equals compares ticks only, so
            ' assigning the same instant with a different Kind raises no notification.
            If ((((CType(Me._adjustmentDate, Object) Is Nothing)  _
                        AndAlso (Not CType(value, Object) Is Nothing))  _
                        OrElse ((Not CType(value, Object) Is Nothing)  _
                        AndAlso (Not Me._adjustmentDate.Equals(value)))) _
                        OrElse ((CType(value, Object) Is Nothing)  _
                        AndAlso (Not CType(Me._adjustmentDate, Object) Is Nothing))) Then
                Me._adjustmentDate = value
                Me._items = nothing
                Me.OnPropertyChanged("AdjustmentDate")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Validate reports an empty value as missing, and the item messages and RecordIdentifier quote
    ''' it.
    ''' </summary>
    Public Overridable Property ItemCode() As String
        Get
            Return Me._itemCode
        End Get
        Set
            If ((((Me._itemCode Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._itemCode.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._itemCode) Is Nothing))) Then
                Me._itemCode = value
                Me._items = nothing
                Me.OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Validate reports both Nothing and an empty string as a missing reason.
    ''' </summary>
    Public Overridable Property Reason() As String
        Get
            Return Me._reason
        End Get
        Set
            If ((((Me._reason Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._reason.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._reason) Is Nothing))) Then
                Me._reason = value
                Me._items = nothing
                Me.OnPropertyChanged("Reason")
            End If
        End Set
    End Property
    
    Public Overridable Property BoxQty() As Single
        Get
            Return Me._boxQty
        End Get
        Set
            ' Same boxing pattern as AdjustmentDate, so only Single.Equals decides. Single.Equals
            ' treats NaN as equal to NaN and 0 as equal to -0, so setting either value of such a
            ' pair over the other raises no notification.
            If ((((CType(Me._boxQty, Object) Is Nothing)  _
                        AndAlso (Not CType(value, Object) Is Nothing))  _
                        OrElse ((Not CType(value, Object) Is Nothing)  _
                        AndAlso (Not Me._boxQty.Equals(value)))) _
                        OrElse ((CType(value, Object) Is Nothing)  _
                        AndAlso (Not CType(Me._boxQty, Object) Is Nothing))) Then
                Me._boxQty = value
                Me._items = nothing
                Me.OnPropertyChanged("BoxQty")
            End If
        End Set
    End Property
    
    Public Overridable Property InnerQty() As Single
        Get
            Return Me._innerQty
        End Get
        Set
            ' Same value-type test as BoxQty.
            If ((((CType(Me._innerQty, Object) Is Nothing)  _
                        AndAlso (Not CType(value, Object) Is Nothing))  _
                        OrElse ((Not CType(value, Object) Is Nothing)  _
                        AndAlso (Not Me._innerQty.Equals(value)))) _
                        OrElse ((CType(value, Object) Is Nothing)  _
                        AndAlso (Not CType(Me._innerQty, Object) Is Nothing))) Then
                Me._innerQty = value
                Me._items = nothing
                Me.OnPropertyChanged("InnerQty")
            End If
        End Set
    End Property
    
    Public Overridable Property InventoryUnitQty() As Single
        Get
            Return Me._inventoryUnitQty
        End Get
        Set
            ' Same value-type test as BoxQty.
            If ((((CType(Me._inventoryUnitQty, Object) Is Nothing)  _
                        AndAlso (Not CType(value, Object) Is Nothing))  _
                        OrElse ((Not CType(value, Object) Is Nothing)  _
                        AndAlso (Not Me._inventoryUnitQty.Equals(value)))) _
                        OrElse ((CType(value, Object) Is Nothing)  _
                        AndAlso (Not CType(Me._inventoryUnitQty, Object) Is Nothing))) Then
                Me._inventoryUnitQty = value
                Me._items = nothing
                Me.OnPropertyChanged("InventoryUnitQty")
            End If
        End Set
    End Property
    
    Public Overridable Property UnitCost() As Single
        Get
            Return Me._unitCost
        End Get
        Set
            ' Validate itself assigns this property for Damaged or Missing records whose cost is
            ' 0, so that path also clears Items and raises the notification.
            If ((((CType(Me._unitCost, Object) Is Nothing)  _
                        AndAlso (Not CType(value, Object) Is Nothing))  _
                        OrElse ((Not CType(value, Object) Is Nothing)  _
                        AndAlso (Not Me._unitCost.Equals(value)))) _
                        OrElse ((CType(value, Object) Is Nothing)  _
                        AndAlso (Not CType(Me._unitCost, Object) Is Nothing))) Then
                Me._unitCost = value
                Me._items = nothing
                Me.OnPropertyChanged("UnitCost")
            End If
        End Set
    End Property
    
    Public Overridable Property Comment() As String
        Get
            Return Me._comment
        End Get
        Set
            If ((((Me._comment Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._comment.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._comment) Is Nothing))) Then
                Me._comment = value
                Me._items = nothing
                Me.OnPropertyChanged("Comment")
            End If
        End Set
    End Property
    
    Public Overridable Property EntityId() As Nullable(Of Long)
        Get
            Return Me._entityId
        End Get
        Set
            ' Passes when the old value is Nothing and the new one has a value, or when the old
            ' value is set and differs from the new one boxed to Object. A new Nothing boxes to
            ' Nothing, which Long.Equals treats as unequal. For example, 5 to Nothing fires, while
            ' 5 to 5 and Nothing to Nothing do not.
            If ((Not (Me._entityId.HasValue) _
                        AndAlso value.HasValue)  _
                        OrElse (Me._entityId.HasValue  _
                        AndAlso Not Me._entityId.Value.Equals(CType(value,Object)))) Then
                ' Like the reference-type setters, this one resets the Items snapshot.
                Me._entityId = value
                Me._items = nothing
                Me.OnPropertyChanged("EntityId")
            End If
        End Set
    End Property
    
    Public Overridable Property AdjustmentProcessingType() As Nullable(Of StockAdjustmentType)
        Get
            Return Me._adjustmentProcessingType
        End Get
        Set
            ' Validate uses this value to choose between the sales-item and item checks. It
            ' follows the same change rule as EntityId, and Items is reset as well.
            If ((Not (Me._adjustmentProcessingType.HasValue) _
                        AndAlso value.HasValue)  _
                        OrElse (Me._adjustmentProcessingType.HasValue  _
                        AndAlso Not Me._adjustmentProcessingType.Value.Equals(CType(value,Object)))) Then
                Me._adjustmentProcessingType = value
                Me._items = nothing
                Me.OnPropertyChanged("AdjustmentProcessingType")
            End If
        End Set
    End Property
    
    Public Overridable Property ReasonTypeId() As Nullable(Of Long)
        Get
            Return Me._reasonTypeId
        End Get
        Set
            ' Same change rule as EntityId, and the snapshot is reset. Validate does not
            ' read this value.
            If ((Not (Me._reasonTypeId.HasValue) _
                        AndAlso value.HasValue)  _
                        OrElse (Me._reasonTypeId.HasValue  _
                        AndAlso Not Me._reasonTypeId.Value.Equals(CType(value,Object)))) Then
                Me._reasonTypeId = value
                Me._items = nothing
                Me.OnPropertyChanged("ReasonTypeId")
            End If
        End Set
    End Property
    
    Public Overridable Property Item() As Item
        Get
            Return Me._item
        End Get
        Set
            ' Uses Item's own Equals. If it reports an equal but distinct instance, the field
            ' keeps the old reference and no notification is raised.
            If ((((Me._item Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._item.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._item) Is Nothing))) Then
                Me._item = value
                Me._items = nothing
                Me.OnPropertyChanged("Item")
            End If
        End Set
    End Property
    
    Public Overridable Property EntityItem() As EntityItem
        Get
            Return Me._entityItem
        End Get
        Set
            ' Validate reads InUse, Waste, CanSample and InventoryUnitCost from this object for
            ' every processing type other than the two sales-item types. Equality follows
            ' EntityItem's own Equals, as for Item.
            If ((((Me._entityItem Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._entityItem.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._entityItem) Is Nothing))) Then
                Me._entityItem = value
                Me._items = nothing
                Me.OnPropertyChanged("EntityItem")
            End If
        End Set
    End Property
    
    Public Overridable Property SalesItem() As SalesItem
        Get
            Return Me._salesItem
        End Get
        Set
            ' Equality follows SalesItem's own Equals, as for Item.
            If ((((Me._salesItem Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._salesItem.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._salesItem) Is Nothing))) Then
                Me._salesItem = value
                Me._items = nothing
                Me.OnPropertyChanged("SalesItem")
            End If
        End Set
    End Property
    
    Public Overridable Property EntitySalesItem() As EntitySalesItem
        Get
            Return Me._entitySalesItem
        End Get
        Set
            ' Validate reads InUse, Waste and CanSample from this object for the two sales-item
            ' types. Equality follows EntitySalesItem's own Equals.
            If ((((Me._entitySalesItem Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._entitySalesItem.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._entitySalesItem) Is Nothing))) Then
                Me._entitySalesItem = value
                Me._items = nothing
                Me.OnPropertyChanged("EntitySalesItem")
            End If
        End Set
    End Property
    
    Public Overridable Property BoxUnit() As String
        Get
            Return Me._boxUnit
        End Get
        Set
            If ((((Me._boxUnit Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._boxUnit.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._boxUnit) Is Nothing))) Then
                Me._boxUnit = value
                Me._items = nothing
                Me.OnPropertyChanged("BoxUnit")
            End If
        End Set
    End Property
    
    Public Overridable Property InnerUnit() As String
        Get
            Return Me._innerUnit
        End Get
        Set
            If ((((Me._innerUnit Is Nothing)  _
                        AndAlso (Not (value) Is Nothing))  _
                        OrElse ((Not (value) Is Nothing)  _
                        AndAlso (Not Me._innerUnit.Equals(value)))) _
                        OrElse ((value Is Nothing)  _
                        AndAlso (Not (Me._innerUnit) Is Nothing))) Then
                Me._innerUnit = value
                Me._items = nothing
                Me.OnPropertyChanged("InnerUnit")
            End If
        End Set
    End Property
    
    ' Methods
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on each call by looking the properties up by name, in the same
        ' order as the constructor parameters. GetProperty returns Nothing for a name that no
        ' longer matches, so a renamed property must be renamed here too. Items is not listed.
        Dim info As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(InventoryAdjustmentImport)
        info.Add(t.GetProperty("StoreNumber"))
        info.Add(t.GetProperty("AdjustmentType"))
        info.Add(t.GetProperty("AdjustmentDate"))
        info.Add(t.GetProperty("ItemCode"))
        info.Add(t.GetProperty("Reason"))
        info.Add(t.GetProperty("BoxQty"))
        info.Add(t.GetProperty("InnerQty"))
        info.Add(t.GetProperty("InventoryUnitQty"))
        info.Add(t.GetProperty("UnitCost"))
        info.Add(t.GetProperty("Comment"))
        info.Add(t.GetProperty("EntityId"))
        info.Add(t.GetProperty("AdjustmentProcessingType"))
        info.Add(t.GetProperty("ReasonTypeId"))
        info.Add(t.GetProperty("Item"))
        info.Add(t.GetProperty("EntityItem"))
        info.Add(t.GetProperty("SalesItem"))
        info.Add(t.GetProperty("EntitySalesItem"))
        info.Add(t.GetProperty("BoxUnit"))
        info.Add(t.GetProperty("InnerUnit"))
        Return info
    End Function
    
    ''' <summary>
    ''' Delegates to PropertyInformation, so both methods return the same nineteen properties in the
    ''' same order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return InventoryAdjustmentImport.PropertyInformation
    End Function
    
End Class
