' Holds one item's row of stocktake movement figures and lets it be shown in either its inventory
' unit or its reporting unit. An instance is filled from the current row of a data reader, from a
' dictionary, by copying another instance, or from positional arguments. Every property setter
' first checks that the value really changed; it then assigns the field, clears the cached Items
' dictionary and calls OnPropertyChanged. Derived figures such as Variance, Missing and VarPerc
' are worked out afresh on each read. The two Convert overrides rescale the stored quantities and
' costs in place through the same setters, so derived figures read afterwards reflect the
' converted values.
Option Strict On
Imports System.Data.SqlClient
Imports Brinofen.Common
Imports Brinofen.Configuration
Imports Brinofen.Common.Data
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities

Namespace Inventory.Reporting
''' <summary>
''' Serializable so that instances can be copied by the runtime serializers. Items is marked
''' XmlIgnore, which keeps the cached lookup out of XML output. The parameterless constructor is
''' what lets XmlSerializer create instances.
''' </summary>
<Serializable()> _
Public Class StocktakeInventoryMovement
    Inherits UOMConvertibleBase

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _openingStock As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseExclReturns As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseReturns As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferIn As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOut As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closingStock As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _used As Double = 0
    ''' <summary>
    ''' For a Decimal field, Nothing is the type's default, so this and the other Decimal fields set
    ''' to Nothing start at zero, just like the Double fields set to 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _usedValue As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sold As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _soldValue As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _varValue As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _varianceSoldUsed As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _unitCost As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _waste As Decimal = Nothing
    ''' <summary>
    ''' Although its neighbours are numeric, COGS is a String, so it is copied and compared as text
    ''' and is never rescaled by the unit conversion overrides.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cOGS As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNetSales As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Integer = 0

    ''' <summary>
    ''' Lazily built name-to-value snapshot of the fields, returned by Items. Each setter sets it
    ''' back to Nothing so the next read rebuilds it with current values; code that writes a field
    ''' directly must do the same or Items goes stale.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Leaves every field at its initializer (zero for numbers, Nothing for strings). Empty uses
    ''' it, and XmlSerializer needs a public parameterless constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns fields directly rather than through the properties, so no change notifications are
    ''' raised and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal entity As String, ByVal itemID As Long, ByVal itemCode As String, ByVal inventoryUnit As String, ByVal reportingUnit As String, ByVal description As String, ByVal itemGroup As String, ByVal openingStock As Double, ByVal purchaseExclReturns As Double, ByVal purchaseReturns As Double, ByVal transferIn As Double, ByVal transferOut As Double, ByVal closingStock As Double, ByVal used As Double, ByVal usedValue As Decimal, ByVal sold As Double, ByVal soldValue As Decimal, ByVal varValue As Decimal, ByVal varianceSoldUsed As Decimal, ByVal unitCost As Decimal, ByVal waste As Decimal, ByVal cOGS As String, ByVal storeNetSales As Decimal, ByVal sortOrder As Integer)
        _entityID = entityID
        _entity = entity
        _itemID = itemID
        _itemCode = itemCode
        _inventoryUnit = inventoryUnit
        _reportingUnit = reportingUnit
        _description = description
        _itemGroup = itemGroup
        _openingStock = openingStock
        _purchaseExclReturns = purchaseExclReturns
        _purchaseReturns = purchaseReturns
        _transferIn = transferIn
        _transferOut = transferOut
        _closingStock = closingStock
        _used = used
        _usedValue = usedValue
        _sold = sold
        _soldValue = soldValue
        _varValue = varValue
        _varianceSoldUsed = varianceSoldUsed
        _unitCost = unitCost
        _waste = waste
        _cOGS = cOGS
        _storeNetSales = storeNetSales
        _sortOrder = sortOrder
    End Sub

    ''' <summary>
    ''' Closes the reader once the row is read, so this overload suits a single-row result only. For
    ''' a loop over many rows, call the two-argument overload with closeAfterRead False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads each column by name from the reader's current row, so the caller must already have
    ''' advanced the reader onto a row. IDs fall back to Long.MinValue, strings to Nothing and
    ''' numbers to zero. The column names, including the lower-case sortOrder, must match the
    ''' query's column aliases exactly.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _entityID = TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _entity = TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _itemID = TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _itemCode = TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _inventoryUnit = TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        _reportingUnit = TryGetValueFromReader(Of String)(reader, "ReportingUnit", Nothing)
        _description = TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _itemGroup = TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
        _openingStock = TryGetValueFromReader(Of Double)(reader, "OpeningStock", 0)
        _purchaseExclReturns = TryGetValueFromReader(Of Double)(reader, "PurchaseExclReturns", 0)
        _purchaseReturns = TryGetValueFromReader(Of Double)(reader, "PurchaseReturns", 0)
        _transferIn = TryGetValueFromReader(Of Double)(reader, "TransferIn", 0)
        _transferOut = TryGetValueFromReader(Of Double)(reader, "TransferOut", 0)
        _closingStock = TryGetValueFromReader(Of Double)(reader, "ClosingStock", 0)
        _used = TryGetValueFromReader(Of Double)(reader, "Used", 0)
        _usedValue = TryGetValueFromReader(Of Decimal)(reader, "UsedValue", Decimal.Zero)
        _sold = TryGetValueFromReader(Of Double)(reader, "Sold", 0)
        _soldValue = TryGetValueFromReader(Of Decimal)(reader, "SoldValue", Decimal.Zero)
        _varValue = TryGetValueFromReader(Of Decimal)(reader, "VarValue", Decimal.Zero)
        _varianceSoldUsed = TryGetValueFromReader(Of Decimal)(reader, "VarianceSoldUsed", Decimal.Zero)
        _unitCost = TryGetValueFromReader(Of Decimal)(reader, "UnitCost", Decimal.Zero)
        _waste = TryGetValueFromReader(Of Decimal)(reader, "Waste", Decimal.Zero)
        _cOGS = TryGetValueFromReader(Of String)(reader, "COGS", Nothing)
        _storeNetSales = TryGetValueFromReader(Of Decimal)(reader, "StoreNetSales", Decimal.Zero)
        _sortOrder = TryGetValueFromReader(Of Integer)(reader, "sortOrder", 0)
        ' Closing here ends the whole result set, which is why the caller chooses; with False, the
        ' caller keeps ownership of the reader and must close it.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys as the reader constructor, but string fallbacks are String.Empty rather
    ''' than Nothing. An instance built from a dictionary missing those keys therefore compares
    ''' unequal to one built from a reader missing the same columns.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _entity = TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _itemID = TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _itemCode = TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _inventoryUnit = TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        _reportingUnit = TryGetValueFromDictionary(Of String)(dictionary, "ReportingUnit", String.Empty)
        _description = TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _itemGroup = TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", String.Empty)
        _openingStock = TryGetValueFromDictionary(Of Double)(dictionary, "OpeningStock", 0)
        _purchaseExclReturns = TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseExclReturns", 0)
        _purchaseReturns = TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseReturns", 0)
        _transferIn = TryGetValueFromDictionary(Of Double)(dictionary, "TransferIn", 0)
        _transferOut = TryGetValueFromDictionary(Of Double)(dictionary, "TransferOut", 0)
        _closingStock = TryGetValueFromDictionary(Of Double)(dictionary, "ClosingStock", 0)
        _used = TryGetValueFromDictionary(Of Double)(dictionary, "Used", 0)
        _usedValue = TryGetValueFromDictionary(Of Decimal)(dictionary, "UsedValue", Decimal.Zero)
        _sold = TryGetValueFromDictionary(Of Double)(dictionary, "Sold", 0)
        _soldValue = TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldValue", Decimal.Zero)
        _varValue = TryGetValueFromDictionary(Of Decimal)(dictionary, "VarValue", Decimal.Zero)
        _varianceSoldUsed = TryGetValueFromDictionary(Of Decimal)(dictionary, "VarianceSoldUsed", Decimal.Zero)
        _unitCost = TryGetValueFromDictionary(Of Decimal)(dictionary, "UnitCost", Decimal.Zero)
        _waste = TryGetValueFromDictionary(Of Decimal)(dictionary, "Waste", Decimal.Zero)
        _cOGS = TryGetValueFromDictionary(Of String)(dictionary, "COGS", String.Empty)
        _storeNetSales = TryGetValueFromDictionary(Of Decimal)(dictionary, "StoreNetSales", Decimal.Zero)
        _sortOrder = TryGetValueFromDictionary(Of Integer)(dictionary, "sortOrder", 0)
    End Sub

    ''' <summary>
    ''' Copies through the property setters instead of the fields. Any value that differs from the
    ''' field initializer therefore clears _items and raises OnPropertyChanged during construction.
    ''' For example, copying an OpeningStock of 5 raises a change, while copying 0 does not.
    ''' </summary>
    Public Sub New(ByVal source As StocktakeInventoryMovement)
        EntityID = source.EntityID
        Entity = source.Entity
        ItemID = source.ItemID
        ItemCode = source.ItemCode
        InventoryUnit = source.InventoryUnit
        ReportingUnit = source.ReportingUnit
        Description = source.Description
        ItemGroup = source.ItemGroup
        OpeningStock = source.OpeningStock
        PurchaseExclReturns = source.PurchaseExclReturns
        PurchaseReturns = source.PurchaseReturns
        TransferIn = source.TransferIn
        TransferOut = source.TransferOut
        ClosingStock = source.ClosingStock
        Used = source.Used
        UsedValue = source.UsedValue
        Sold = source.Sold
        SoldValue = source.SoldValue
        VarValue = source.VarValue
        VarianceSoldUsed = source.VarianceSoldUsed
        UnitCost = source.UnitCost
        Waste = source.Waste
        COGS = source.COGS
        StoreNetSales = source.StoreNetSales
        sortOrder = source.sortOrder
    End Sub

    ''' <summary>
    ''' Rebuilt only when _items is Nothing. Keys and their order match PropertyInformation and the
    ''' constructors, so a field added to the class must be added in all of these places. Values are
    ''' the raw fields, so they are in whatever units the last conversion left them.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("Entity", _entity)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("ReportingUnit", _reportingUnit)
                _items.Add("Description", _description)
                _items.Add("ItemGroup", _itemGroup)
                _items.Add("OpeningStock", _openingStock)
                _items.Add("PurchaseExclReturns", _purchaseExclReturns)
                _items.Add("PurchaseReturns", _purchaseReturns)
                _items.Add("TransferIn", _transferIn)
                _items.Add("TransferOut", _transferOut)
                _items.Add("ClosingStock", _closingStock)
                _items.Add("Used", _used)
                _items.Add("UsedValue", _usedValue)
                _items.Add("Sold", _sold)
                _items.Add("SoldValue", _soldValue)
                _items.Add("VarValue", _varValue)
                _items.Add("VarianceSoldUsed", _varianceSoldUsed)
                _items.Add("UnitCost", _unitCost)
                _items.Add("Waste", _waste)
                _items.Add("COGS", _cOGS)
                _items.Add("StoreNetSales", _storeNetSales)
                _items.Add("sortOrder", _sortOrder)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' A single shared instance is created on first use and returned on every later call. Its
    ''' setters are public, so any change made through Empty is seen by every later caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As StocktakeInventoryMovement
    Public Shared ReadOnly Property Empty() As StocktakeInventoryMovement
        Get
            If _empty Is Nothing Then
                _empty = New StocktakeInventoryMovement()
                With _empty
                    ' Long.MinValue is the "no ID" marker, the same fallback the reader and
                    ' dictionary constructors use when EntityID or ItemID is absent.
                    .EntityID = Long.MinValue
                    .Entity = String.Empty
                    .ItemID = Long.MinValue
                    .ItemCode = String.Empty
                    .InventoryUnit = String.Empty
                    .ReportingUnit = String.Empty
                    .Description = String.Empty
                    .ItemGroup = String.Empty
                    .OpeningStock = 0
                    .PurchaseExclReturns = 0
                    .PurchaseReturns = 0
                    .TransferIn = 0
                    .TransferOut = 0
                    .ClosingStock = 0
                    .Used = 0
                    .UsedValue = Decimal.Zero
                    .Sold = 0
                    .SoldValue = Decimal.Zero
                    .VarValue = Decimal.Zero
                    .VarianceSoldUsed = Decimal.Zero
                    .UnitCost = Decimal.Zero
                    .Waste = Decimal.Zero
                    .COGS = String.Empty
                    .StoreNetSales = Decimal.Zero
                    .sortOrder = 0
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up each property by name through reflection. Type.GetProperty returns Nothing for a
    ''' name with no matching property, so renaming a property without updating its string here adds
    ''' Nothing to the collection instead of failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection()
        Dim t As Type = GetType(StocktakeInventoryMovement)

        pic.Add(t.GetProperty("EntityID"))
        pic.Add(t.GetProperty("Entity"))
        pic.Add(t.GetProperty("ItemID"))
        pic.Add(t.GetProperty("ItemCode"))
        pic.Add(t.GetProperty("InventoryUnit"))
        pic.Add(t.GetProperty("ReportingUnit"))
        pic.Add(t.GetProperty("Description"))
        pic.Add(t.GetProperty("ItemGroup"))
        pic.Add(t.GetProperty("OpeningStock"))
        pic.Add(t.GetProperty("PurchaseExclReturns"))
        pic.Add(t.GetProperty("PurchaseReturns"))
        pic.Add(t.GetProperty("TransferIn"))
        pic.Add(t.GetProperty("TransferOut"))
        pic.Add(t.GetProperty("ClosingStock"))
        pic.Add(t.GetProperty("Used"))
        pic.Add(t.GetProperty("UsedValue"))
        pic.Add(t.GetProperty("Sold"))
        pic.Add(t.GetProperty("SoldValue"))
        pic.Add(t.GetProperty("VarValue"))
        pic.Add(t.GetProperty("VarianceSoldUsed"))
        pic.Add(t.GetProperty("UnitCost"))
        pic.Add(t.GetProperty("Waste"))
        pic.Add(t.GetProperty("COGS"))
        pic.Add(t.GetProperty("StoreNetSales"))
        pic.Add(t.GetProperty("sortOrder"))
        Return pic
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, so the reader mapping and the general property
    ''' list cannot drift apart.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#Region "Properties"

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' For value-type properties, CObj boxes both operands and is never Nothing, so the
            ' whole condition reduces to Not _entityID.Equals(value). Assigning the same ID again
            ' therefore neither clears _items nor raises a notification. The same pattern is
            ' repeated for every numeric property below.
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' For string properties, the first clause handles a Nothing field. Because OrElse
            ' stops there, _entity.Equals is only reached when _entity is not Nothing. The
            ' comparison is ordinal and case-sensitive, so changing only the letter case counts as
            ' a change; going from Nothing to a value, or from a value to Nothing, always raises
            ' one.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing)) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing)) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    Public Overridable Property ReportingUnit() As String
        Get
            Return _reportingUnit
        End Get
        Set(ByVal value As String)
            If (_reportingUnit Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _reportingUnit.Equals(value)) OrElse (value Is Nothing AndAlso _reportingUnit IsNot Nothing)) Then
                _reportingUnit = value
                _items = Nothing
                OnPropertyChanged("ReportingUnit")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing)) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property ItemGroup() As String
        Get
            Return _itemGroup
        End Get
        Set(ByVal value As String)
            If (_itemGroup Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemGroup.Equals(value)) OrElse (value Is Nothing AndAlso _itemGroup IsNot Nothing)) Then
                _itemGroup = value
                _items = Nothing
                OnPropertyChanged("ItemGroup")
            End If
        End Set
    End Property

    Public Overridable Property OpeningStock() As Double
        Get
            Return _openingStock
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so setting NaN over NaN is not seen as a
            ' change, whereas the = operator would report them unequal.
            If (CObj(_openingStock) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _openingStock.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_openingStock) IsNot Nothing)) Then
                _openingStock = value
                _items = Nothing
                OnPropertyChanged("OpeningStock")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseExclReturns() As Double
        Get
            Return _purchaseExclReturns
        End Get
        Set(ByVal value As Double)
            If (CObj(_purchaseExclReturns) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _purchaseExclReturns.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchaseExclReturns) IsNot Nothing)) Then
                _purchaseExclReturns = value
                _items = Nothing
                OnPropertyChanged("PurchaseExclReturns")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseReturns() As Double
        Get
            Return _purchaseReturns
        End Get
        Set(ByVal value As Double)
            If (CObj(_purchaseReturns) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _purchaseReturns.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchaseReturns) IsNot Nothing)) Then
                _purchaseReturns = value
                _items = Nothing
                OnPropertyChanged("PurchaseReturns")
            End If
        End Set
    End Property

    Public Overridable Property TransferIn() As Double
        Get
            Return _transferIn
        End Get
        Set(ByVal value As Double)
            If (CObj(_transferIn) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transferIn.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferIn) IsNot Nothing)) Then
                _transferIn = value
                _items = Nothing
                OnPropertyChanged("TransferIn")
            End If
        End Set
    End Property

    Public Overridable Property TransferOut() As Double
        Get
            Return _transferOut
        End Get
        Set(ByVal value As Double)
            If (CObj(_transferOut) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transferOut.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transferOut) IsNot Nothing)) Then
                _transferOut = value
                _items = Nothing
                OnPropertyChanged("TransferOut")
            End If
        End Set
    End Property

    Public Overridable Property ClosingStock() As Double
        Get
            Return _closingStock
        End Get
        Set(ByVal value As Double)
            If (CObj(_closingStock) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _closingStock.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_closingStock) IsNot Nothing)) Then
                _closingStock = value
                _items = Nothing
                OnPropertyChanged("ClosingStock")
            End If
        End Set
    End Property

    Public Overridable Property Used() As Double
        Get
            Return _used
        End Get
        Set(ByVal value As Double)
            If (CObj(_used) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _used.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_used) IsNot Nothing)) Then
                _used = value
                _items = Nothing
                OnPropertyChanged("Used")
            End If
        End Set
    End Property

    Public Overridable Property UsedValue() As Decimal
        Get
            Return _usedValue
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_usedValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _usedValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_usedValue) IsNot Nothing)) Then
                _usedValue = value
                _items = Nothing
                OnPropertyChanged("UsedValue")
            End If
        End Set
    End Property

    Public Overridable Property Sold() As Double
        Get
            Return _sold
        End Get
        Set(ByVal value As Double)
            If (CObj(_sold) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sold) IsNot Nothing)) Then
                _sold = value
                _items = Nothing
                OnPropertyChanged("Sold")
            End If
        End Set
    End Property

    Public Overridable Property SoldValue() As Decimal
        Get
            Return _soldValue
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_soldValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _soldValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_soldValue) IsNot Nothing)) Then
                _soldValue = value
                _items = Nothing
                OnPropertyChanged("SoldValue")
            End If
        End Set
    End Property

    Public Overridable Property VarValue() As Decimal
        Get
            Return _varValue
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_varValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _varValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_varValue) IsNot Nothing)) Then
                _varValue = value
                _items = Nothing
                OnPropertyChanged("VarValue")
            End If
        End Set
    End Property

    Public Overridable Property VarianceSoldUsed() As Decimal
        Get
            Return _varianceSoldUsed
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_varianceSoldUsed) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _varianceSoldUsed.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_varianceSoldUsed) IsNot Nothing)) Then
                _varianceSoldUsed = value
                _items = Nothing
                OnPropertyChanged("VarianceSoldUsed")
            End If
        End Set
    End Property

    Public Overridable Property UnitCost() As Decimal
        Get
            Return _unitCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_unitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _unitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_unitCost) IsNot Nothing)) Then
                _unitCost = value
                _items = Nothing
                OnPropertyChanged("UnitCost")
            End If
        End Set
    End Property

    Public Overridable Property Waste() As Decimal
        Get
            Return _waste
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_waste) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _waste.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_waste) IsNot Nothing)) Then
                _waste = value
                _items = Nothing
                OnPropertyChanged("Waste")
            End If
        End Set
    End Property

    Public Overridable Property COGS() As String
        Get
            Return _cOGS
        End Get
        Set(ByVal value As String)
            If (_cOGS Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _cOGS.Equals(value)) OrElse (value Is Nothing AndAlso _cOGS IsNot Nothing)) Then
                _cOGS = value
                _items = Nothing
                OnPropertyChanged("COGS")
            End If
        End Set
    End Property

    Public Overridable Property StoreNetSales() As Decimal
        Get
            Return _storeNetSales
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_storeNetSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _storeNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_storeNetSales) IsNot Nothing)) Then
                _storeNetSales = value
                _items = Nothing
                OnPropertyChanged("StoreNetSales")
            End If
        End Set
    End Property

    Public Overridable Property sortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            If (CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing)) Then
                _sortOrder = value
                _items = Nothing
                OnPropertyChanged("sortOrder")
            End If
        End Set
    End Property

#End Region

#Region "Custom Properties"

    ''' <summary>
    ''' Computed from Used and Sold in their current units. For example, Used 12 and Sold 10 give a
    ''' Variance of 2; a negative result means more was sold than used.
    ''' </summary>
    Public ReadOnly Property Variance() As Double
        Get
            Return Used - Sold
        End Get
    End Property

    ''' <summary>
    ''' Waste is a Decimal and widens to Double here, so the result is a Double. For example, Used
    ''' 10, Sold 7 and Waste 2 give a Variance of 3 and a Missing of 1.
    ''' </summary>
    Public ReadOnly Property Missing() As Double
        Get
            Return Variance - Waste
        End Get
    End Property

    Public ReadOnly Property MissingPerc() As Double
        Get
            ' The *100 applies to whatever the If yields, so a zero Variance or zero Sold returns
            ' 0 rather than dividing by zero. For example, Used 12 and Sold 10 give 2 / 10 * 100 =
            ' 20. Unlike VarPerc, this is already scaled to a percentage.
            Return If(Variance = 0 OrElse Sold = 0, 0, Variance / Sold) * 100
        End Get
    End Property

    ''' <summary>
    ''' Product of Sold and UnitCost. Sold is converted to Decimal first, so the product is
    ''' computed in Decimal.
    ''' </summary>
    Public ReadOnly Property ActualCost() As Decimal
        Get
            Return CDec(Sold) * UnitCost
        End Get
    End Property

    Public ReadOnly Property VarPerc() As Decimal
        Get
            ' Guarding SoldValue avoids the DivideByZeroException that Decimal division throws; a
            ' zero VarianceValue would give 0 anyway. The result is a fraction, not a percentage:
            ' UnitCost 2.50 × VarianceSoldUsed 4 = 10, and with SoldValue 40 that returns 0.25.
            If SoldValue <> 0 AndAlso VarianceValue <> 0 Then
                Return VarianceValue / SoldValue
            End If

            Return 0D
        End Get
    End Property

    Public ReadOnly Property VarianceValue() As Decimal
        Get
            ' Built from the stored VarianceSoldUsed field, not from the computed Variance, so the
            ' two can disagree when the source data does. VarianceSoldUsed is not touched by the
            ' Convert overrides, while UnitCost is, so after a conversion this product mixes
            ' converted and unconverted values.
            Return UnitCost * VarianceSoldUsed
        End Get
    End Property

    Public Overrides ReadOnly Property BaseUnit() As String
        Get
            ' The inventory unit is the base unit, so the quantities and costs as loaded are taken
            ' to be in it until ConvertValuesToDisplayUnits runs.
            Return InventoryUnit
        End Get
    End Property

    Public Overrides Function CanBeConverted() As Boolean
        ' Conversion is allowed only when reporting units were requested and both unit names are
        ' present. For any other UnitsToDisplay value, or a missing unit name, this returns False
        ' and values stay in inventory units.
        Select Case UnitsToDisplay
            Case UOMUnit.ReportingUnit : Return Not String.IsNullOrEmpty(InventoryUnit) AndAlso Not String.IsNullOrEmpty(ReportingUnit)
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Each assignment goes through its setter, so every changed value clears _items and raises
    ''' OnPropertyChanged. Waste is rescaled as a quantity even though it is stored as Decimal.
    ''' UsedValue, VarianceSoldUsed, StoreNetSales and COGS are left as they are. The list of fields
    ''' must mirror ConvertValuesToDisplayUnits, or a round trip would leave some values in the
    ''' wrong unit.
    ''' </summary>
    Protected Overrides Sub ConvertValuesToBaseUnits()
        Me.OpeningStock = Me.ConvertQuantityToBaseUnits(Me.OpeningStock)
        Me.PurchaseExclReturns = Me.ConvertQuantityToBaseUnits(Me.PurchaseExclReturns)
        Me.PurchaseReturns = Me.ConvertQuantityToBaseUnits(Me.PurchaseReturns)
        Me.TransferIn = Me.ConvertQuantityToBaseUnits(Me.TransferIn)
        Me.TransferOut = Me.ConvertQuantityToBaseUnits(Me.TransferOut)
        Me.ClosingStock = Me.ConvertQuantityToBaseUnits(Me.ClosingStock)
        Me.Used = Me.ConvertQuantityToBaseUnits(Me.Used)
        Me.Sold = Me.ConvertQuantityToBaseUnits(Me.Sold)
        Me.SoldValue = Me.ConvertCostToBaseUnits(Me.SoldValue)
        Me.VarValue = Me.ConvertCostToBaseUnits(Me.VarValue)
        Me.UnitCost = Me.ConvertCostToBaseUnits(Me.UnitCost)
        Me.Waste = Me.ConvertQuantityToBaseUnits(Me.Waste)
    End Sub

    ''' <summary>
    ''' Must touch exactly the same fields as ConvertValuesToBaseUnits, with quantities and costs
    ''' handled by their matching helpers. Calling it twice without converting back in between
    ''' rescales the values twice.
    ''' </summary>
    Protected Overrides Sub ConvertValuesToDisplayUnits()
        Me.OpeningStock = Me.ConvertQuantityToDisplayUnits(Me.OpeningStock)
        Me.PurchaseExclReturns = Me.ConvertQuantityToDisplayUnits(Me.PurchaseExclReturns)
        Me.PurchaseReturns = Me.ConvertQuantityToDisplayUnits(Me.PurchaseReturns)
        Me.TransferIn = Me.ConvertQuantityToDisplayUnits(Me.TransferIn)
        Me.TransferOut = Me.ConvertQuantityToDisplayUnits(Me.TransferOut)
        Me.ClosingStock = Me.ConvertQuantityToDisplayUnits(Me.ClosingStock)
        Me.Used = Me.ConvertQuantityToDisplayUnits(Me.Used)
        Me.Sold = Me.ConvertQuantityToDisplayUnits(Me.Sold)
        Me.SoldValue = Me.ConvertCostToDisplayUnits(Me.SoldValue)
        Me.VarValue = Me.ConvertCostToDisplayUnits(Me.VarValue)
        Me.UnitCost = Me.ConvertCostToDisplayUnits(Me.UnitCost)
        Me.Waste = Me.ConvertQuantityToDisplayUnits(Me.Waste)
    End Sub

    Public Overrides ReadOnly Property DisplayUnit() As String
        Get
            ' CanBeConverted already returns True only for UOMUnit.ReportingUnit, so the Select is
            ' a second check on the same case. Every other path, including a missing
            ' ReportingUnit, falls through to InventoryUnit, so the label matches the values that
            ' were left unconverted.
            If CanBeConverted() Then
                Select Case UnitsToDisplay
                    Case UOMUnit.ReportingUnit : Return ReportingUnit
                End Select
            End If
            Return InventoryUnit
        End Get
    End Property

#End Region

End Class
End Namespace
