' Holds one record of item, unit, cost, waste, quantity and level fields as a change-notifying
' EntityBase, and ItemBOMList loads many of them from one data reader. A record can be filled from
' positional arguments, from the current row of a data reader, or from a dictionary, and each
' source has its own fallback for missing values. Each setter stores only a real change, then
' clears the cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt on its next
' read. PropertyInformation names the same 21 properties in the same order as Items, and
' ItemBOMList.CreateReader passes that list on to expose the records as a data reader.
Imports System.Reflection
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' The parameterless constructor leaves every field at its type default (0, Nothing, False),
''' whereas Empty and the reader and dictionary constructors use MinValue sentinels, so a blank
''' record and Empty are not equal field by field.
''' </summary>
<Serializable()> Public Class ItemBOM
    Inherits EntityBase
    Implements IIngredients
    '////////////////////////////////////////////////
    'Private Members
    '////////////////////////////////////////////////
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemBOMID As Integer
    ''' <summary>
    ''' ItemID and BOMID are Int64 while the other identifiers are Integer, so their sentinel is
    ''' Int64.MinValue rather than Integer.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
    ''' <summary>
    ''' Amount, cost, waste and quantity share Double.MinValue as the missing-value fallback, so
    ''' code that sums these fields over loaded records has to test for that sentinel first.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitAmount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitCost As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastePercent As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _classification As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoneID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bOMID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _serviceTypeID As Integer
    ''' <summary>
    ''' The four Display_ costs are stored Decimal values that nothing in this class computes, so
    ''' changing InventoryUnitCost or WastePercent leaves them as they were.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _display_UnitCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _display_BaseCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _display_WasteCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _display_TotalCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemLevel As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bOMInventoryUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bOMQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _parentItemBOMID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _parentInventoryUpdateMethod As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isTopping As Boolean
    '////////////////////////////////////////////////
    'Public Properties
    '////////////////////////////////////////////////
    Public Overridable Property ItemBOMID() As Integer
        Get
            Return _itemBOMID
        End Get
        Set(ByVal value As Integer)
            ' Boxing an Integer never gives Nothing, so this three-part test comes down to Not
            ' _itemBOMID.Equals(value): assigning the current value raises no event and keeps the
            ' cached Items dictionary.
            If (CObj(_itemBOMID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _itemBOMID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemBOMID) IsNot Nothing)) Then
                _itemBOMID = value
                ' Clearing the cache makes the next read of Items build a new snapshot that holds
                ' this value, because Items copies the field values only when it builds the
                ' dictionary.
                _items = Nothing
                ' The field is stored before the event is raised, so handlers that read ItemBOMID
                ' inside OnPropertyChanged see the new value.
                OnPropertyChanged("ItemBOMID")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Int64
        Get
            Return _itemID
        End Get
        Set(ByVal value As Int64)
            ' Same test on Int64: assigning 5 when ItemID is already 5 changes nothing and raises
            ' no event.
            If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing)) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            ' For strings all three branches matter: Nothing to "EA" passes the first, "EA" to
            ' Nothing passes the third, and the short circuit keeps Equals from being called on a
            ' Nothing field. String.Equals is ordinal and case-sensitive, so "EA" to "ea" counts
            ' as a change.
            If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing)) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnitAmount() As Double
        Get
            Return _inventoryUnitAmount
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning
            ' either of those pairs raises no event.
            If (CObj(_inventoryUnitAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _inventoryUnitAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitAmount) IsNot Nothing)) Then
                _inventoryUnitAmount = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitAmount")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnitCost() As Double
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal value As Double)
            If (CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing)) Then
                _inventoryUnitCost = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No other property is derived from WastePercent in this class, so setting it only invalidates
    ''' Items and raises its own event.
    ''' </summary>
    Public Overridable Property WastePercent() As Double
        Get
            Return _wastePercent
        End Get
        Set(ByVal value As Double)
            If (CObj(_wastePercent) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _wastePercent.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_wastePercent) IsNot Nothing)) Then
                _wastePercent = value
                _items = Nothing
                OnPropertyChanged("WastePercent")
            End If
        End Set
    End Property

    Public Overridable Property Classification() As String
        Get
            Return _classification
        End Get
        Set(ByVal value As String)
            ' A record loaded from a reader holds Nothing for a missing Classification, so
            ' assigning String.Empty counts as a change under the first branch and raises the
            ' event.
            If (_classification Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _classification.Equals(value)) OrElse (value Is Nothing AndAlso _classification IsNot Nothing)) Then
                _classification = value
                _items = Nothing
                OnPropertyChanged("Classification")
            End If
        End Set
    End Property

    Public Overridable Property ZoneID() As Integer
        Get
            Return _zoneID
        End Get
        Set(ByVal value As Integer)
            ' IIngredients_ZoneId writes through this setter as well, so changes made through the
            ' interface also clear Items and raise "ZoneID".
            If (CObj(_zoneID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _zoneID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_zoneID) IsNot Nothing)) Then
                _zoneID = value
                _items = Nothing
                OnPropertyChanged("ZoneID")
            End If
        End Set
    End Property

    Public Overridable Property BOMID() As Int64
        Get
            Return _bOMID
        End Get
        Set(ByVal value As Int64)
            ' BOMID is set with Int64.MinValue by Empty, which differs from the default 0 of a new
            ' instance and so fires this event during Empty's construction.
            If (CObj(_bOMID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _bOMID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_bOMID) IsNot Nothing)) Then
                _bOMID = value
                _items = Nothing
                OnPropertyChanged("BOMID")
            End If
        End Set
    End Property

    Public Overridable Property ServiceTypeID() As Integer
        Get
            Return _serviceTypeID
        End Get
        Set(ByVal value As Integer)
            ' IIngredients_ServiceTypeId also writes through this setter, and the event name
            ' raised is "ServiceTypeID", not the interface spelling.
            If (CObj(_serviceTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _serviceTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_serviceTypeID) IsNot Nothing)) Then
                _serviceTypeID = value
                _items = Nothing
                OnPropertyChanged("ServiceTypeID")
            End If
        End Set
    End Property

    Public Overridable Property Display_UnitCost() As Decimal
        Get
            Return _display_UnitCost
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and not scale, so setting 1.00D when the field
            ' holds 1.0D is not a change and the stored 1.0D keeps its scale.
            If (CObj(_display_UnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _display_UnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_display_UnitCost) IsNot Nothing)) Then
                _display_UnitCost = value
                _items = Nothing
                OnPropertyChanged("Display_UnitCost")
            End If
        End Set
    End Property

    Public Overridable Property Display_BaseCost() As Decimal
        Get
            Return _display_BaseCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_display_BaseCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _display_BaseCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_display_BaseCost) IsNot Nothing)) Then
                _display_BaseCost = value
                _items = Nothing
                OnPropertyChanged("Display_BaseCost")
            End If
        End Set
    End Property

    Public Overridable Property Display_WasteCost() As Decimal
        Get
            Return _display_WasteCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_display_WasteCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _display_WasteCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_display_WasteCost) IsNot Nothing)) Then
                _display_WasteCost = value
                _items = Nothing
                OnPropertyChanged("Display_WasteCost")
            End If
        End Set
    End Property

    Public Overridable Property Display_TotalCost() As Decimal
        Get
            Return _display_TotalCost
        End Get
        Set(ByVal value As Decimal)
            ' The total is stored as given; the class does not check that it equals
            ' Display_BaseCost plus Display_WasteCost.
            If (CObj(_display_TotalCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _display_TotalCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_display_TotalCost) IsNot Nothing)) Then
                _display_TotalCost = value
                _items = Nothing
                OnPropertyChanged("Display_TotalCost")
            End If
        End Set
    End Property

    Public Overridable Property ItemType() As String
        Get
            Return _itemType
        End Get
        Set(ByVal value As String)
            ' Same ordinal string test as InventoryUnit; the dictionary constructor and Empty use
            ' String.Empty here, while the reader constructor falls back to Nothing.
            If (_itemType Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemType.Equals(value)) OrElse (value Is Nothing AndAlso _itemType IsNot Nothing)) Then
                _itemType = value
                _items = Nothing
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property

    Public Overridable Property ItemLevel() As Integer
        Get
            Return _itemLevel
        End Get
        Set(ByVal value As Integer)
            ' Empty sets ItemLevel to Integer.MinValue, so code that compares levels numerically
            ' sees that sentinel as lower than any real level.
            If (CObj(_itemLevel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _itemLevel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemLevel) IsNot Nothing)) Then
                _itemLevel = value
                _items = Nothing
                OnPropertyChanged("ItemLevel")
            End If
        End Set
    End Property

    Public Overridable Property BOMInventoryUnit() As String
        Get
            Return _bOMInventoryUnit
        End Get
        Set(ByVal value As String)
            If (_bOMInventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _bOMInventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _bOMInventoryUnit IsNot Nothing)) Then
                _bOMInventoryUnit = value
                _items = Nothing
                OnPropertyChanged("BOMInventoryUnit")
            End If
        End Set
    End Property

    Public Overridable Property BOMQty() As Double
        Get
            Return _bOMQty
        End Get
        Set(ByVal value As Double)
            ' BOMQty is separate from InventoryUnitAmount, and nothing in this class converts
            ' between BOMInventoryUnit and InventoryUnit.
            If (CObj(_bOMQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _bOMQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_bOMQty) IsNot Nothing)) Then
                _bOMQty = value
                _items = Nothing
                OnPropertyChanged("BOMQty")
            End If
        End Set
    End Property

    Public Overridable Property ParentItemBOMID() As Integer
        Get
            Return _parentItemBOMID
        End Get
        Set(ByVal value As Integer)
            ' ParentItemBOMID uses the same Integer.MinValue sentinel as ItemBOMID when no value
            ' is loaded.
            If (CObj(_parentItemBOMID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _parentItemBOMID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_parentItemBOMID) IsNot Nothing)) Then
                _parentItemBOMID = value
                _items = Nothing
                OnPropertyChanged("ParentItemBOMID")
            End If
        End Set
    End Property

    Public Overridable Property ParentInventoryUpdateMethod() As String
        Get
            Return _parentInventoryUpdateMethod
        End Get
        Set(ByVal value As String)
            ' Same ordinal string test; a value that differs only in case or in trailing spaces
            ' counts as a change.
            If (_parentInventoryUpdateMethod Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _parentInventoryUpdateMethod.Equals(value)) OrElse (value Is Nothing AndAlso _parentInventoryUpdateMethod IsNot Nothing)) Then
                _parentInventoryUpdateMethod = value
                _items = Nothing
                OnPropertyChanged("ParentInventoryUpdateMethod")
            End If
        End Set
    End Property

    Public Overridable Property IsTopping() As Boolean
        Get
            Return _isTopping
        End Get
        Set(ByVal value As Boolean)
            ' Empty assigns False to a fresh instance whose field is already False, so this setter
            ' raises nothing there.
            If (CObj(_isTopping) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _isTopping.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isTopping) IsNot Nothing)) Then
                _isTopping = value
                _items = Nothing
                OnPropertyChanged("IsTopping")
            End If
        End Set
    End Property

    '////////////////////////////////////////////////
    'Constructors
    '////////////////////////////////////////////////
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes fields directly and not through the setters, so no OnPropertyChanged fires and _items
    ''' stays Nothing until the first Items read. Several arguments share a type (for example zoneID
    ''' and serviceTypeID are both Integer), so swapping them still compiles.
    ''' </summary>
    Public Sub New(ByVal itemBOMID As Integer, ByVal itemID As Int64, ByVal inventoryUnit As String, ByVal inventoryUnitAmount As Double, ByVal inventoryUnitCost As Double, ByVal wastePercent As Double, ByVal classification As String, ByVal zoneID As Integer, ByVal bOMID As Int64, ByVal serviceTypeID As Integer, ByVal display_UnitCost As Decimal, ByVal display_BaseCost As Decimal, ByVal display_WasteCost As Decimal, ByVal display_TotalCost As Decimal, ByVal itemType As String, ByVal itemLevel As Integer, ByVal bOMInventoryUnit As String, ByVal bOMQty As Double, ByVal parentItemBOMID As Integer, ByVal parentInventoryUpdateMethod As String, ByVal isTopping As Boolean)
        _itemBOMID = itemBOMID
        _itemID = itemID
        _inventoryUnit = inventoryUnit
        _inventoryUnitAmount = inventoryUnitAmount
        _inventoryUnitCost = inventoryUnitCost
        _wastePercent = wastePercent
        _classification = classification
        _zoneID = zoneID
        _bOMID = bOMID
        _serviceTypeID = serviceTypeID
        _display_UnitCost = display_UnitCost
        _display_BaseCost = display_BaseCost
        _display_WasteCost = display_WasteCost
        _display_TotalCost = display_TotalCost
        _itemType = itemType
        _itemLevel = itemLevel
        _bOMInventoryUnit = bOMInventoryUnit
        _bOMQty = bOMQty
        _parentItemBOMID = parentItemBOMID
        _parentInventoryUpdateMethod = parentInventoryUpdateMethod
        _isTopping = isTopping
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Passing True makes this overload close the reader after the one row it reads, so it
        ' suits a query that returns a single row.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads only the row the reader is on, so the caller must already have called Read;
    ''' ItemBOMList passes False so the reader stays open between rows.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        ' The third argument is the fallback handed to the helper for this column; the numeric
        ' fields all use their type's MinValue.
        _itemBOMID = DataHelper.TryGetValueFromReader(reader, "ItemBOMID", Integer.MinValue)
        _itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Int64.MinValue)
        ' String fields fall back to Nothing here, but to String.Empty in the dictionary
        ' constructor and in Empty.
        _inventoryUnit = DataHelper.TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
        _inventoryUnitAmount = DataHelper.TryGetValueFromReader(reader, "InventoryUnitAmount", Double.MinValue)
        _inventoryUnitCost = DataHelper.TryGetValueFromReader(reader, "InventoryUnitCost", Double.MinValue)
        _wastePercent = DataHelper.TryGetValueFromReader(reader, "WastePercent", Double.MinValue)
        _classification = DataHelper.TryGetValueFromReader(reader, "Classification", CType(Nothing, String))
        _zoneID = DataHelper.TryGetValueFromReader(reader, "ZoneID", Integer.MinValue)
        _bOMID = DataHelper.TryGetValueFromReader(reader, "BOMID", Int64.MinValue)
        _serviceTypeID = DataHelper.TryGetValueFromReader(reader, "ServiceTypeID", Integer.MinValue)
        _display_UnitCost = DataHelper.TryGetValueFromReader(reader, "Display_UnitCost", Decimal.MinValue)
        _display_BaseCost = DataHelper.TryGetValueFromReader(reader, "Display_BaseCost", Decimal.MinValue)
        _display_WasteCost = DataHelper.TryGetValueFromReader(reader, "Display_WasteCost", Decimal.MinValue)
        _display_TotalCost = DataHelper.TryGetValueFromReader(reader, "Display_TotalCost", Decimal.MinValue)
        _itemType = DataHelper.TryGetValueFromReader(reader, "ItemType", CType(Nothing, String))
        _itemLevel = DataHelper.TryGetValueFromReader(reader, "ItemLevel", Integer.MinValue)
        _bOMInventoryUnit = DataHelper.TryGetValueFromReader(reader, "BOMInventoryUnit", CType(Nothing, String))
        _bOMQty = DataHelper.TryGetValueFromReader(reader, "BOMQty", Double.MinValue)
        _parentItemBOMID = DataHelper.TryGetValueFromReader(reader, "ParentItemBOMID", Integer.MinValue)
        _parentInventoryUpdateMethod = DataHelper.TryGetValueFromReader(reader, "ParentInventoryUpdateMethod", CType(Nothing, String))
        ' The False fallback cannot be told apart from a stored False.
        _isTopping = DataHelper.TryGetValueFromReader(reader, "IsTopping", False)
        ' Closing comes only after every column has been read; closing here ends any later Read on
        ' the same reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same key names that Items writes, so a dictionary taken from Items carries every
    ''' key this constructor reads.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        'This constructor is used when creating objects from Hashtables or Dictionary(Of String, Object)s
        _itemBOMID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemBOMID", Integer.MinValue)
        _itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Int64.MinValue)
        ' Strings fall back to String.Empty here, unlike the Nothing fallback in the reader
        ' constructor.
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
        _inventoryUnitAmount = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitAmount", Double.MinValue)
        _inventoryUnitCost = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitCost", Double.MinValue)
        _wastePercent = DataHelper.TryGetValueFromDictionary(dictionary, "WastePercent", Double.MinValue)
        _classification = DataHelper.TryGetValueFromDictionary(dictionary, "Classification", String.Empty)
        _zoneID = DataHelper.TryGetValueFromDictionary(dictionary, "ZoneID", Integer.MinValue)
        _bOMID = DataHelper.TryGetValueFromDictionary(dictionary, "BOMID", Int64.MinValue)
        _serviceTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTypeID", Integer.MinValue)
        _display_UnitCost = DataHelper.TryGetValueFromDictionary(dictionary, "Display_UnitCost", Decimal.MinValue)
        _display_BaseCost = DataHelper.TryGetValueFromDictionary(dictionary, "Display_BaseCost", Decimal.MinValue)
        _display_WasteCost = DataHelper.TryGetValueFromDictionary(dictionary, "Display_WasteCost", Decimal.MinValue)
        _display_TotalCost = DataHelper.TryGetValueFromDictionary(dictionary, "Display_TotalCost", Decimal.MinValue)
        _itemType = DataHelper.TryGetValueFromDictionary(dictionary, "ItemType", String.Empty)
        _itemLevel = DataHelper.TryGetValueFromDictionary(dictionary, "ItemLevel", Integer.MinValue)
        _bOMInventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "BOMInventoryUnit", String.Empty)
        _bOMQty = DataHelper.TryGetValueFromDictionary(dictionary, "BOMQty", Double.MinValue)
        _parentItemBOMID = DataHelper.TryGetValueFromDictionary(dictionary, "ParentItemBOMID", Integer.MinValue)
        _parentInventoryUpdateMethod = DataHelper.TryGetValueFromDictionary(dictionary, "ParentInventoryUpdateMethod", String.Empty)
        _isTopping = DataHelper.TryGetValueFromDictionary(dictionary, "IsTopping", False)
    End Sub

    '//////////////////////////////////////////////
    'Public Overridable Properties
    '//////////////////////////////////////////////
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The snapshot is built on the first read after construction or after any setter
            ' clears it, so repeated reads return the same dictionary.
            If _items Is Nothing Then
                ' Values are boxed into the dictionary when it is built, so the dictionary is a
                ' copy and not a live view of the fields.
                _items = New Dictionary(Of String, Object)
                ' Keys are added in the same order as PropertyInformation lists the properties.
                _items.Add("ItemBOMID", _itemBOMID)
                _items.Add("ItemID", _itemID)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("InventoryUnitAmount", _inventoryUnitAmount)
                _items.Add("InventoryUnitCost", _inventoryUnitCost)
                _items.Add("WastePercent", _wastePercent)
                _items.Add("Classification", _classification)
                _items.Add("ZoneID", _zoneID)
                _items.Add("BOMID", _bOMID)
                _items.Add("ServiceTypeID", _serviceTypeID)
                _items.Add("Display_UnitCost", _display_UnitCost)
                _items.Add("Display_BaseCost", _display_BaseCost)
                _items.Add("Display_WasteCost", _display_WasteCost)
                _items.Add("Display_TotalCost", _display_TotalCost)
                _items.Add("ItemType", _itemType)
                _items.Add("ItemLevel", _itemLevel)
                _items.Add("BOMInventoryUnit", _bOMInventoryUnit)
                _items.Add("BOMQty", _bOMQty)
                _items.Add("ParentItemBOMID", _parentItemBOMID)
                _items.Add("ParentInventoryUpdateMethod", _parentInventoryUpdateMethod)
                _items.Add("IsTopping", _isTopping)
            End If
            ' Callers get the cached instance itself, so edits they make to it do not reach the
            ' fields and are lost the next time a setter clears the cache.
            Return _items
        End Get
    End Property

    '//////////////////////////////////////////////
    'Public Shared Members
    '//////////////////////////////////////////////
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ItemBOM
    Public Shared ReadOnly Property Empty() As ItemBOM
        Get
            ' Built on the first call only; every later call returns the same shared instance, so
            ' setting a property on Empty changes it for all callers.
            If _empty Is Nothing Then
                ' Filled through the setters, so each assignment that differs from the default
                ' raises OnPropertyChanged on this new instance before it is stored in _empty.
                Dim emptyInstance As New ItemBOM()
                With emptyInstance
                    ' ItemBOMID goes from 0 to Integer.MinValue, which passes the setter's test
                    ' and raises "ItemBOMID".
                    .ItemBOMID = Integer.MinValue
                    .ItemID = Int64.MinValue
                    .InventoryUnit = String.Empty
                    .InventoryUnitAmount = Double.MinValue
                    .InventoryUnitCost = Double.MinValue
                    .WastePercent = Double.MinValue
                    .Classification = String.Empty
                    .ZoneID = Integer.MinValue
                    .BOMID = Int64.MinValue
                    .ServiceTypeID = Integer.MinValue
                    .Display_UnitCost = Decimal.MinValue
                    .Display_BaseCost = Decimal.MinValue
                    .Display_WasteCost = Decimal.MinValue
                    .Display_TotalCost = Decimal.MinValue
                    .ItemType = String.Empty
                    .ItemLevel = Integer.MinValue
                    .BOMInventoryUnit = String.Empty
                    .BOMQty = Double.MinValue
                    .ParentItemBOMID = Integer.MinValue
                    .ParentInventoryUpdateMethod = String.Empty
                    .IsTopping = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call, looking up each property by its string name;
    ''' GetProperty returns Nothing for a name that no longer exists, so renaming a property
    ''' requires updating this list.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim type As System.Type = GetType(ItemBOM)
        properties.Add(type.GetProperty("ItemBOMID"))
        properties.Add(type.GetProperty("ItemID"))
        properties.Add(type.GetProperty("InventoryUnit"))
        properties.Add(type.GetProperty("InventoryUnitAmount"))
        properties.Add(type.GetProperty("InventoryUnitCost"))
        properties.Add(type.GetProperty("WastePercent"))
        properties.Add(type.GetProperty("Classification"))
        properties.Add(type.GetProperty("ZoneID"))
        properties.Add(type.GetProperty("BOMID"))
        properties.Add(type.GetProperty("ServiceTypeID"))
        properties.Add(type.GetProperty("Display_UnitCost"))
        properties.Add(type.GetProperty("Display_BaseCost"))
        properties.Add(type.GetProperty("Display_WasteCost"))
        properties.Add(type.GetProperty("Display_TotalCost"))
        properties.Add(type.GetProperty("ItemType"))
        properties.Add(type.GetProperty("ItemLevel"))
        properties.Add(type.GetProperty("BOMInventoryUnit"))
        properties.Add(type.GetProperty("BOMQty"))
        properties.Add(type.GetProperty("ParentItemBOMID"))
        properties.Add(type.GetProperty("ParentInventoryUpdateMethod"))
        properties.Add(type.GetProperty("IsTopping"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, and ItemBOMList.CreateReader hands that list
    ''' to MxBusinessObjectDataReader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

    'Exposes ServiceTypeID and ZoneID under the IIngredients names ServiceTypeId and ZoneId
    Private Property IIngredients_ServiceTypeId() As Integer Implements IIngredients.ServiceTypeId
        Get
            ' Forwards to the public property, so the interface and the class always share the
            ' same field.
            Return Me.ServiceTypeID
        End Get
        Set(ByVal value As Integer)
            ' Assigning through the public setter keeps the change test, the cache clear and the
            ' "ServiceTypeID" event for writes made through IIngredients.
            Me.ServiceTypeID = value
        End Set
    End Property
    Private Property IIngredients_ZoneId() As Integer Implements IIngredients.ZoneId
        Get
            Return Me.ZoneID
        End Get
        Set(ByVal value As Integer)
            Me.ZoneID = value
        End Set
    End Property

End Class

<Serializable()> _
Public Class ItemBOMList
    Inherits List(Of ItemBOM)

    '--------------------------------------------------
    'Constructors
    '--------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of ItemBOM))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Builds one ItemBOM per row until Read returns False; a reader with no rows yields an empty
    ''' list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            Do While reader.Read()
                ' False keeps the row constructor from closing the reader before the next Read.
                Me.Add(New ItemBOM(reader, False))
            Loop
        Finally
            'Clean up
            If Not (reader.IsClosed) Then
                ' With closeAfterRead False the reader is left open for the caller, for example to
                ' move on to a later result set.
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    '--------------------------------------------------
    'Public Methods
    '--------------------------------------------------
    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        ' Copies into a new List(Of EntityBase) that holds the same ItemBOM objects, so adding or
        ' removing items in it does not change this list.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemBOM)
        ' Passes this list and the 21 properties from ReaderPropertyInformation, in Items order,
        ' to MxBusinessObjectDataReader.
        Return New MxBusinessObjectDataReader(Of ItemBOM)(Me, ItemBOM.ReaderPropertyInformation())
    End Function
End Class
