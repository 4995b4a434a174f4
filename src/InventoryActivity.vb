' Holds one item's stock movements for an entity: opening and closing stock, purchases, transfers
' in and out, usage, sales and waste. From these it derives variance, missing stock and a waste
' ratio. Instances are built from explicit arguments, a data reader row, a dictionary or another
' instance, and all four paths fill the same twenty persisted fields. CanBeConverted and
' DisplayUnit pick which unit the base class should show, and the two Convert overrides rescale
' the eight movement quantities between that unit and the inventory unit. Each change made through
' a persisted property's setter discards the cached Items dictionary and raises PropertyChanged,
' so Items is rebuilt from current values on its next read.
Imports Brinofen.Common.Data

#Region "InventoryActivity"
''' <summary>
''' Business object for InventoryActivity
''' Derived from UOMConvertibleBase to implement UOM 
''' </summary>
<Serializable()> _
Public Class InventoryActivity
    Inherits UOMConvertibleBase

    ''' <summary>
    ''' Name of the first stock-take unit, read only by DisplayUnit and CanBeConverted. It is not
    ''' part of Items, the constructors or PropertyInformation, and its setter neither raises
    ''' PropertyChanged nor clears the Items cache.
    ''' </summary>
    Private _stockTakeUnit1 As String
    ''' <summary>
    ''' Name of the reporting unit, handled the same way as _stockTakeUnit1; the loaded numeric
    ''' _reportingUnitID is a separate field and nothing here links the two.
    ''' </summary>
    Private _reportingUnit As String

    ''' <summary>
    ''' These attributes hide the backing fields from debugger variable windows so only the
    ''' properties show there; the twenty fields marked this way are the ones every constructor
    ''' fills and Items publishes.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _openingStock As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchase As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferIn As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transferOut As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _closingStock As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _used As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sold As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _waste As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortOrder As Integer = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stocktakeUnit1ID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reportingUnitID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseReturnsValue As Decimal = 0
    ''' <summary>
    ''' This is the only Double among the amounts; every other quantity and value is Decimal, so
    ''' Items boxes this one as a Double.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseReturnsCount As Double = 0

#Region " Properties "

    Public Property StockTakeUnit1() As String
        Get
            Return Me._stockTakeUnit1
        End Get
        Set(ByVal Value As String)
            Me._stockTakeUnit1 = Value
        End Set
    End Property

    Public Property ReportingUnit() As String
        Get
            Return Me._reportingUnit
        End Get
        Set(ByVal Value As String)
            Me._reportingUnit = Value
        End Set
    End Property

    ''' <summary>
    ''' Quantities in base form are in the inventory unit; ConvertValuesToBaseUnits rescales them
    ''' back to it.
    ''' </summary>
    Public Overrides ReadOnly Property BaseUnit() As String
        Get
            Return Me.InventoryUnit
        End Get
    End Property

    ''' <summary>
    ''' Returns the name of the selected unit only when conversion to it is possible. Example:
    ''' UnitsToDisplay is PurchaseUnit and PurchaseUnit is empty, so CanBeConverted returns False
    ''' and the inventory unit name is returned.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayUnit() As String
        Get
            If Me.CanBeConverted Then
                Select Case Me.UnitsToDisplay
                    Case UOMUnit.PurchaseUnit
                        Return Me.PurchaseUnit
                    Case UOMUnit.StockTakeUnit1
                        Return Me.StockTakeUnit1
                    Case UOMUnit.ReportingUnit
                        Return Me.ReportingUnit
                End Select
            End If
            ' Reached when conversion is not possible, or when UnitsToDisplay is none of the three
            ' named units. In the second case CanBeConverted can still be True, yet the unit shown
            ' is the inventory unit.
            Return Me.InventoryUnit
        End Get
    End Property


    ''' <summary>
    ''' Returns true indicating that conversion in the requested units is 
    ''' possible based on the values set for all the reporting units
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>This function gets overridden by the child classes to provide info
    ''' on whether the conversion is possible or not in the inheriting classes</remarks>
    Public Overrides Function CanBeConverted() As Boolean
        ' Conversion requires a non-empty InventoryUnit plus a non-empty name for the target unit.
        ' Example: InventoryUnit "kg", StockTakeUnit1 "box" and UnitsToDisplay StockTakeUnit1 give
        ' True, while a Nothing or "" box name gives False.
        Select Case Me.UnitsToDisplay
            Case UOMUnit.PurchaseUnit
                Return (Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso Not String.IsNullOrEmpty(Me.PurchaseUnit))
            Case UOMUnit.StockTakeUnit1
                Return (Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso Not String.IsNullOrEmpty(Me.StockTakeUnit1))
            Case UOMUnit.ReportingUnit
                Return (Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso Not String.IsNullOrEmpty(Me.ReportingUnit))
            Case Else
                'will have to return true as well, because user bought it as barcode and wants to know the values in it
                Return (Not String.IsNullOrEmpty(Me.InventoryUnit))
        End Select
    End Function


    ''' <summary>
    ''' Rescales the eight movement quantities to the inventory unit. Each assignment goes through
    ''' its setter, so each value that changes raises PropertyChanged and clears Items.
    ''' PurchaseReturnsValue and PurchaseReturnsCount are not touched.
    ''' </summary>
    Protected Overrides Sub ConvertValuesToBaseUnits()
        Me.OpeningStock = ConvertQuantityToBaseUnits(Me.OpeningStock)
        Me.Purchase = ConvertQuantityToBaseUnits(Me.Purchase)
        Me.TransferIn = ConvertQuantityToBaseUnits(Me.TransferIn)
        Me.TransferOut = ConvertQuantityToBaseUnits(Me.TransferOut)
        Me.ClosingStock = ConvertQuantityToBaseUnits(Me.ClosingStock)
        Me.Used = ConvertQuantityToBaseUnits(Me.Used)
        Me.Sold = ConvertQuantityToBaseUnits(Me.Sold)
        Me.Waste = ConvertQuantityToBaseUnits(Me.Waste)
    End Sub

    ''' <summary>
    ''' Inverse of ConvertValuesToBaseUnits over the same eight properties. Variance and Missing are
    ''' computed from the stored quantities, so they come out in whichever unit the quantities hold
    ''' at that moment.
    ''' </summary>
    Protected Overrides Sub ConvertValuesToDisplayUnits()
        Me.OpeningStock = ConvertQuantityToDisplayUnits(Me.OpeningStock)
        Me.Purchase = ConvertQuantityToDisplayUnits(Me.Purchase)
        Me.TransferIn = ConvertQuantityToDisplayUnits(Me.TransferIn)
        Me.TransferOut = ConvertQuantityToDisplayUnits(Me.TransferOut)
        Me.ClosingStock = ConvertQuantityToDisplayUnits(Me.ClosingStock)
        Me.Used = ConvertQuantityToDisplayUnits(Me.Used)
        Me.Sold = ConvertQuantityToDisplayUnits(Me.Sold)
        Me.Waste = ConvertQuantityToDisplayUnits(Me.Waste)
    End Sub
    ''' <summary>
    ''' Usage not covered by sales. Example: Used 12 and Sold 10 give a Variance of 2. It is
    ''' recomputed on every read and never stored.
    ''' </summary>
    Public ReadOnly Property Variance As Decimal
        Get
            Variance = Me.Used - Me.Sold
        End Get
    End Property

    ''' <summary>
    ''' Variance not explained by recorded waste. Example: Variance 2 and Waste 0.5 give a Missing
    ''' of 1.5; a negative result means more waste was recorded than the variance.
    ''' </summary>
    Public ReadOnly Property Missing As Decimal
        Get
            Missing = Me.Variance - Me.Waste
        End Get
    End Property

    ''' <summary>
    ''' A fraction, not a value scaled to 100: Variance 2 over Sold 10 gives 0.2. The ratio uses
    ''' Variance, not Waste, as its numerator.
    ''' </summary>
    Public ReadOnly Property WastePercent As Decimal
        Get
            ' Decimal division by zero throws DivideByZeroException, so an item with no sales
            ' reports 0 instead.
            If Me.Sold = 0 Then
                WastePercent = 0
            Else
                WastePercent = Me.Variance / Me.Sold
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every persisted setter follows this pattern: compare first, and only on a real change store
    ''' the value, drop the Items cache and raise PropertyChanged. Assigning the current value
    ''' therefore raises no event and keeps the cached dictionary.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return Me._entityID
        End Get
        Set(ByVal value As Long)
            If Not Me._entityID.Equals(value) Then
                Me._entityID = value
                Me._items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property Entity() As String
        Get
            Return Me._entity
        End Get
        Set(ByVal value As String)
            ' Clause order matters for nulls. The first clause covers Nothing to a value, and
            ' because OrElse short-circuits, _entity.Equals is only reached when _entity is not
            ' Nothing. The last clause covers a value to Nothing. The comparison is ordinal and
            ' case-sensitive, so "Bar" to "bar" counts as a change.
            If (Me._entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._entity.Equals(value)) OrElse (value Is Nothing AndAlso Me._entity IsNot Nothing) Then
                Me._entity = value
                Me._items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return Me._itemID
        End Get
        Set(ByVal value As Long)
            If Not Me._itemID.Equals(value) Then
                Me._itemID = value
                Me._items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return Me._itemCode
        End Get
        Set(ByVal value As String)
            ' Same null-aware string comparison as Entity; moving the Equals clause ahead of the
            ' first one would throw NullReferenceException when the field is still Nothing.
            If (Me._itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._itemCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._itemCode IsNot Nothing) Then
                Me._itemCode = value
                Me._items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnit() As String
        Get
            Return Me._inventoryUnit
        End Get
        Set(ByVal value As String)
            ' InventoryUnit feeds BaseUnit, DisplayUnit and CanBeConverted; setting it to Nothing
            ' or "" makes CanBeConverted False for every UnitsToDisplay value.
            If (Me._inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso Me._inventoryUnit IsNot Nothing) Then
                Me._inventoryUnit = value
                Me._items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnit() As String
        Get
            Return Me._purchaseUnit
        End Get
        Set(ByVal value As String)
            If (Me._purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso Me._purchaseUnit IsNot Nothing) Then
                Me._purchaseUnit = value
                Me._items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal value As String)
            If (Me._description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._description.Equals(value)) OrElse (value Is Nothing AndAlso Me._description IsNot Nothing) Then
                Me._description = value
                Me._items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal.Equals compares numeric value, not scale, so changing 1.0 to 1.00 counts as no
    ''' change and raises nothing.
    ''' </summary>
    Public Overridable Property OpeningStock() As Decimal
        Get
            Return Me._openingStock
        End Get
        Set(ByVal value As Decimal)
            If Not Me._openingStock.Equals(value) Then
                Me._openingStock = value
                Me._items = Nothing
                OnPropertyChanged("OpeningStock")
            End If
        End Set
    End Property

    Public Overridable Property Purchase() As Decimal
        Get
            Return Me._purchase
        End Get
        Set(ByVal value As Decimal)
            If Not Me._purchase.Equals(value) Then
                Me._purchase = value
                Me._items = Nothing
                OnPropertyChanged("Purchase")
            End If
        End Set
    End Property

    Public Overridable Property TransferIn() As Decimal
        Get
            Return Me._transferIn
        End Get
        Set(ByVal value As Decimal)
            If Not Me._transferIn.Equals(value) Then
                Me._transferIn = value
                Me._items = Nothing
                OnPropertyChanged("TransferIn")
            End If
        End Set
    End Property

    Public Overridable Property TransferOut() As Decimal
        Get
            Return Me._transferOut
        End Get
        Set(ByVal value As Decimal)
            If Not Me._transferOut.Equals(value) Then
                Me._transferOut = value
                Me._items = Nothing
                OnPropertyChanged("TransferOut")
            End If
        End Set
    End Property

    Public Overridable Property ClosingStock() As Decimal
        Get
            Return Me._closingStock
        End Get
        Set(ByVal value As Decimal)
            If Not Me._closingStock.Equals(value) Then
                Me._closingStock = value
                Me._items = Nothing
                OnPropertyChanged("ClosingStock")
            End If
        End Set
    End Property

    Public Overridable Property Used() As Decimal
        Get
            Return Me._used
        End Get
        Set(ByVal value As Decimal)
            If Not Me._used.Equals(value) Then
                Me._used = value
                Me._items = Nothing
                OnPropertyChanged("Used")
            End If
        End Set
    End Property

    Public Overridable Property Sold() As Decimal
        Get
            Return Me._sold
        End Get
        Set(ByVal value As Decimal)
            If Not Me._sold.Equals(value) Then
                Me._sold = value
                Me._items = Nothing
                OnPropertyChanged("Sold")
            End If
        End Set
    End Property

    Public Overridable Property Waste() As Decimal
        Get
            Return Me._waste
        End Get
        Set(ByVal value As Decimal)
            If Not Me._waste.Equals(value) Then
                Me._waste = value
                Me._items = Nothing
                OnPropertyChanged("Waste")
            End If
        End Set
    End Property

    Public Overridable Property SortOrder() As Integer
        Get
            Return Me._sortOrder
        End Get
        Set(ByVal value As Integer)
            If Not Me._sortOrder.Equals(value) Then
                Me._sortOrder = value
                Me._items = Nothing
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unit IDs use the same compare-then-notify setter; neither ID is consulted by CanBeConverted
    ''' or DisplayUnit, which work only from the unit name strings.
    ''' </summary>
    Public Overridable Property StocktakeUnit1ID() As Short
        Get
            Return Me._stocktakeUnit1ID
        End Get
        Set(ByVal value As Short)
            If Not Me._stocktakeUnit1ID.Equals(value) Then
                Me._stocktakeUnit1ID = value
                Me._items = Nothing
                OnPropertyChanged("StocktakeUnit1ID")
            End If
        End Set
    End Property

    Public Overridable Property ReportingUnitID() As Short
        Get
            Return Me._reportingUnitID
        End Get
        Set(ByVal value As Short)
            If Not Me._reportingUnitID.Equals(value) Then
                Me._reportingUnitID = value
                Me._items = Nothing
                OnPropertyChanged("ReportingUnitID")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseReturnsValue() As Decimal
        Get
            Return Me._purchaseReturnsValue
        End Get
        Set(ByVal value As Decimal)
            If Not Me._purchaseReturnsValue.Equals(value) Then
                Me._purchaseReturnsValue = value
                Me._items = Nothing
                OnPropertyChanged("PurchaseReturnsValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double.Equals treats NaN as equal to NaN, so assigning NaN over NaN raises no event either.
    ''' </summary>
    Public Overridable Property PurchaseReturnsCount() As Double
        Get
            Return Me._purchaseReturnsCount
        End Get
        Set(ByVal value As Double)
            If Not Me._purchaseReturnsCount.Equals(value) Then
                Me._purchaseReturnsCount = value
                Me._items = Nothing
                OnPropertyChanged("PurchaseReturnsCount")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves strings as Nothing and IDs as 0; Empty starts from this and then sets its sentinel
    ''' values through the setters.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly instead of using the setters, so no PropertyChanged fires during
    ''' construction and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New( _
            ByVal entityID As Long, _
            ByVal entity As String, _
            ByVal itemID As Long, _
            ByVal itemCode As String, _
            ByVal inventoryUnit As String, _
            ByVal purchaseUnit As String, _
             ByVal description As String, _
            ByVal openingStock As Decimal, _
            ByVal purchase As Decimal, _
            ByVal transferIn As Decimal, _
            ByVal transferOut As Decimal, _
            ByVal closingStock As Decimal, _
            ByVal used As Decimal, _
            ByVal sold As Decimal, _
            ByVal waste As Decimal, _
            ByVal sortOrder As Integer, _
            ByVal stocktakeUnit1ID As Short, _
            ByVal reportingUnitID As Short, _
            ByVal purchaseReturnsValue As Decimal, _
            ByVal purchaseReturnsCount As Double)
        Me._entityID = entityID
        Me._entity = entity
        Me._itemID = itemID
        Me._itemCode = itemCode
        Me._inventoryUnit = inventoryUnit
        Me._purchaseUnit = purchaseUnit
        Me._description = description
        Me._openingStock = openingStock
        Me._purchase = purchase
        Me._transferIn = transferIn
        Me._transferOut = transferOut
        Me._closingStock = closingStock
        Me._used = used
        Me._sold = sold
        Me._waste = waste
        Me._sortOrder = sortOrder
        Me._stocktakeUnit1ID = stocktakeUnit1ID
        Me._reportingUnitID = reportingUnitID
        Me._purchaseReturnsValue = purchaseReturnsValue
        Me._purchaseReturnsCount = purchaseReturnsCount
    End Sub

    ''' <summary>
    ''' Single-row convenience overload: the reader is closed once the values have been taken.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row, so the caller must already have advanced it with Read. The
    ''' third argument of each call is the value supplied as the default: Long.MinValue or
    ''' Short.MinValue for IDs, Nothing for text and 0 for amounts. Pass False for closeAfterRead
    ''' when more rows will follow on the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        Me._entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        Me._itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        Me._inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        Me._purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
        Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._openingStock = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "OpeningStock", 0)
        Me._purchase = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Purchase", 0)
        Me._transferIn = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferIn", 0)
        Me._transferOut = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferOut", 0)
        Me._closingStock = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ClosingStock", 0)
        Me._used = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Used", 0)
        Me._sold = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sold", 0)
        Me._waste = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Waste", 0)
        Me._sortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SortOrder", 0)
        Me._stocktakeUnit1ID = DataHelper.TryGetValueFromReader(Of Short)(reader, "StocktakeUnit1ID", Short.MinValue)
        Me._reportingUnitID = DataHelper.TryGetValueFromReader(Of Short)(reader, "ReportingUnitID", Short.MinValue)
        Me._purchaseReturnsValue = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PurchaseReturnsValue", 0)
        Me._purchaseReturnsCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "PurchaseReturnsCount", 0)

        ' Closing happens only after all twenty columns are read; with False, the reader stays
        ' open and the caller owns it.
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Text defaults here are String.Empty where the reader path uses Nothing. CanBeConverted
    ''' treats both as missing, but the setters' comparisons treat them as different values. Because
    ''' the keys match Items, an Items dictionary can be passed here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        Me._itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        Me._inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        Me._purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
        Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        Me._openingStock = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "OpeningStock", 0)
        Me._purchase = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Purchase", 0)
        Me._transferIn = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferIn", 0)
        Me._transferOut = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOut", 0)
        Me._closingStock = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ClosingStock", 0)
        Me._used = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Used", 0)
        Me._sold = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sold", 0)
        Me._waste = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Waste", 0)
        Me._sortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", 0)
        Me._stocktakeUnit1ID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "StocktakeUnit1ID", Short.MinValue)
        Me._reportingUnitID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "ReportingUnitID", Short.MinValue)
        Me._purchaseReturnsValue = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseReturnsValue", 0)
        Me._purchaseReturnsCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseReturnsCount", 0)
    End Sub

    ''' <summary>
    ''' Copies the twenty persisted values through the setters, so each value that differs from the
    ''' new instance's defaults raises PropertyChanged. The StockTakeUnit1 and ReportingUnit names
    ''' are not among them and start as Nothing. A Nothing source throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As InventoryActivity)
        Me.EntityID = source.EntityID
        Me.Entity = source.Entity
        Me.ItemID = source.ItemID
        Me.ItemCode = source.ItemCode
        Me.InventoryUnit = source.InventoryUnit
        Me.PurchaseUnit = source.PurchaseUnit
        Me.Description = source.Description
        Me.OpeningStock = source.OpeningStock
        Me.Purchase = source.Purchase
        Me.TransferIn = source.TransferIn
        Me.TransferOut = source.TransferOut
        Me.ClosingStock = source.ClosingStock
        Me.Used = source.Used
        Me.Sold = source.Sold
        Me.Waste = source.Waste
        Me.SortOrder = source.SortOrder
        Me.StocktakeUnit1ID = source.StocktakeUnit1ID
        Me.ReportingUnitID = source.ReportingUnitID
        Me.PurchaseReturnsValue = source.PurchaseReturnsValue
        Me.PurchaseReturnsCount = source.PurchaseReturnsCount
    End Sub

#End Region

#Region " Items "
    ''' <summary>
    ''' Lazily built name-to-value map, reset to Nothing by every persisted setter; it is never
    ''' updated in place.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps the map out of XML serialization. Its keys use the same names as the reader
    ''' and dictionary constructors and PropertyInformation, and appear in the same order.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                Me._items.Add("EntityID", Me._entityID)
                Me._items.Add("Entity", Me._entity)
                Me._items.Add("ItemID", Me._itemID)
                Me._items.Add("ItemCode", Me._itemCode)
                Me._items.Add("InventoryUnit", Me._inventoryUnit)
                Me._items.Add("PurchaseUnit", Me._purchaseUnit)
                Me._items.Add("Description", Me._description)
                Me._items.Add("OpeningStock", Me._openingStock)
                Me._items.Add("Purchase", Me._purchase)
                Me._items.Add("TransferIn", Me._transferIn)
                Me._items.Add("TransferOut", Me._transferOut)
                Me._items.Add("ClosingStock", Me._closingStock)
                Me._items.Add("Used", Me._used)
                Me._items.Add("Sold", Me._sold)
                Me._items.Add("Waste", Me._waste)
                Me._items.Add("SortOrder", Me._sortOrder)
                Me._items.Add("StocktakeUnit1ID", Me._stocktakeUnit1ID)
                Me._items.Add("ReportingUnitID", Me._reportingUnitID)
                Me._items.Add("PurchaseReturnsValue", Me._purchaseReturnsValue)
                Me._items.Add("PurchaseReturnsCount", Me._purchaseReturnsCount)
            End If
            ' Returns the same instance until a setter clears it. Entries are boxed copies taken
            ' at build time, so editing the dictionary does not change the object's fields.
            Return _items
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Backing field for a single shared Empty instance, created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As InventoryActivity
    Public Shared ReadOnly Property Empty() As InventoryActivity
        Get
            ' Built once and then reused, so every caller receives the same object, and a change
            ' made through it is seen by all later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New InventoryActivity()
                emptyInstance.EntityID = Long.MinValue
                emptyInstance.Entity = String.Empty
                emptyInstance.ItemID = Long.MinValue
                emptyInstance.ItemCode = String.Empty
                emptyInstance.InventoryUnit = String.Empty
                emptyInstance.PurchaseUnit = String.Empty
                emptyInstance.Description = String.Empty
                emptyInstance.OpeningStock = 0
                emptyInstance.Purchase = 0
                emptyInstance.TransferIn = 0
                emptyInstance.TransferOut = 0
                emptyInstance.ClosingStock = 0
                emptyInstance.Used = 0
                emptyInstance.Sold = 0
                emptyInstance.Waste = 0
                emptyInstance.SortOrder = 0
                emptyInstance.StocktakeUnit1ID = Short.MinValue
                emptyInstance.ReportingUnitID = Short.MinValue
                emptyInstance.PurchaseReturnsValue = 0
                emptyInstance.PurchaseReturnsCount = 0
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Reflection list of the twenty persisted properties, in the order used by Items and the
    ''' constructors. Type.GetProperty returns Nothing for a name it cannot find, so renaming a
    ''' property without updating its string adds a Nothing entry instead of failing.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim prop As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(InventoryActivity)
        prop.Add(t.GetProperty("EntityID"))
        prop.Add(t.GetProperty("Entity"))
        prop.Add(t.GetProperty("ItemID"))
        prop.Add(t.GetProperty("ItemCode"))
        prop.Add(t.GetProperty("InventoryUnit"))
        prop.Add(t.GetProperty("PurchaseUnit"))
        prop.Add(t.GetProperty("Description"))
        prop.Add(t.GetProperty("OpeningStock"))
        prop.Add(t.GetProperty("Purchase"))
        prop.Add(t.GetProperty("TransferIn"))

        prop.Add(t.GetProperty("TransferOut"))
        prop.Add(t.GetProperty("ClosingStock"))
        prop.Add(t.GetProperty("Used"))
        prop.Add(t.GetProperty("Sold"))
        prop.Add(t.GetProperty("Waste"))
        prop.Add(t.GetProperty("SortOrder"))
        prop.Add(t.GetProperty("StocktakeUnit1ID"))
        prop.Add(t.GetProperty("ReportingUnitID"))
        prop.Add(t.GetProperty("PurchaseReturnsValue"))
        prop.Add(t.GetProperty("PurchaseReturnsCount"))
        Return prop
    End Function

    ''' <summary>
    ''' Reader-based loading uses the same twenty properties, so this returns the same list as
    ''' PropertyInformation.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class
#End Region
