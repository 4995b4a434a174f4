' Holds fourteen scalar values for one item class, set from explicit arguments, a DataRow, the
' current row of an IDataReader or an IDictionary, plus a read-only EntityItemClasses sequence.
' Numeric reads pass their type's MinValue as fallback. String reads pass Nothing for rows and
' readers but String.Empty for dictionaries, and Empty also uses String.Empty. Setters use a
' null-aware change test and discard the lazily built Items dictionary, whose keys and order match
' Empty and PropertyInformation. The file compiles only when the CODEGEN symbol is undefined.
#If Not CODEGEN Then
Option Explicit On
Option Strict On

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Reflection
Imports RENVATEC.Utilities

#Region " ItemClass "

''' <summary>
''' Holds one product class record. Every setter raises PropertyChanged only when the value
''' really changes, after dropping the cached Items dictionary so it is rebuilt from the fields.
''' </summary>
<Serializable()> Public Class ItemClass
    Inherits EntityBase

#Region " Declarations "

    ''' <summary>
    ''' Reachable only through the read-only EntityItemClasses property. It is not in Items, Empty
    ''' or PropertyInformation, so it is neither cached nor reflected along with the scalar values.
    ''' </summary>
    Private _entityItemClasses As IEnumerable(Of EntityItemClass)

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Arguments go straight into the fields, in the same order Items uses. No setter runs, so no
    ''' PropertyChanged is raised and the integer and numeric values are stored as given, with no
    ''' range check.
    ''' </summary>
    Public Sub New(ByVal itemClassID As Long, ByVal itemClass As String, ByVal description As String, ByVal salesUnit As String, ByVal itemSalesUnit As String, ByVal inventoryUnit As String, ByVal conversionRate As Double, ByVal inventoryUnitCost As Decimal, ByVal salesUnitSymbol As String, ByVal inventoryUnitSymbol As String, ByVal applyGST As Integer, ByVal stockTakeValueUsed As Integer, ByVal kPIItemClassID As Long, ByVal itemID As Long)
        _itemClassID = itemClassID
        _itemClass = itemClass
        _description = description
        _salesUnit = salesUnit
        _itemSalesUnit = itemSalesUnit
        _inventoryUnit = inventoryUnit
        _conversionRate = conversionRate
        _inventoryUnitCost = inventoryUnitCost
        _salesUnitSymbol = salesUnitSymbol
        _inventoryUnitSymbol = inventoryUnitSymbol
        _applyGST = applyGST
        _stockTakeValueUsed = stockTakeValueUsed
        _kPIItemClassID = kPIItemClassID
        _itemID = itemID
    End Sub

    ''' <summary>
    ''' Every column read names its fallback explicitly: MinValue of the field's type for numbers
    ''' and CStr(Nothing) for strings. The same string value therefore falls back to Nothing here
    ''' but to "" in the dictionary constructor.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _itemClassID = (DataHelper.TryGetValueFromRow(row, "ItemClassID", Long.MinValue))
        _itemClass = (DataHelper.TryGetValueFromRow(row, "ItemClass", CStr(Nothing)))
        _description = (DataHelper.TryGetValueFromRow(row, "Description", CStr(Nothing)))
        _salesUnit = (DataHelper.TryGetValueFromRow(row, "SalesUnit", CStr(Nothing)))
        _itemSalesUnit = (DataHelper.TryGetValueFromRow(row, "ItemSalesUnit", CStr(Nothing)))
        _inventoryUnit = (DataHelper.TryGetValueFromRow(row, "InventoryUnit", CStr(Nothing)))
        _conversionRate = (DataHelper.TryGetValueFromRow(row, "ConversionRate", Double.MinValue))
        _inventoryUnitCost = (DataHelper.TryGetValueFromRow(row, "InventoryUnitCost", Decimal.MinValue))
        _salesUnitSymbol = (DataHelper.TryGetValueFromRow(row, "SalesUnitSymbol", CStr(Nothing)))
        _inventoryUnitSymbol = (DataHelper.TryGetValueFromRow(row, "InventoryUnitSymbol", CStr(Nothing)))
        _applyGST = (DataHelper.TryGetValueFromRow(row, "ApplyGST", Integer.MinValue))
        _stockTakeValueUsed = (DataHelper.TryGetValueFromRow(row, "StockTakeValueUsed", Integer.MinValue))
        _kPIItemClassID = (DataHelper.TryGetValueFromRow(row, "KPIItemClassID", Long.MinValue))
        _itemID = (DataHelper.TryGetValueFromRow(row, "ItemID", Long.MinValue))
    End Sub

    ''' <summary>
    ''' Delegates with closeAfterRead set to True, so the reader is closed after this single row and
    ''' cannot feed another instance.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row only. Read is not called, so the caller moves to the wanted
    ''' row first. Pass False when reading several rows in a loop, then close the reader after the
    ''' loop.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _itemClassID = (DataHelper.TryGetValueFromReader(reader, "ItemClassID", Long.MinValue))
        _itemClass = (DataHelper.TryGetValueFromReader(reader, "ItemClass", CStr(Nothing)))
        _description = (DataHelper.TryGetValueFromReader(reader, "Description", CStr(Nothing)))
        _salesUnit = (DataHelper.TryGetValueFromReader(reader, "SalesUnit", CStr(Nothing)))
        _itemSalesUnit = (DataHelper.TryGetValueFromReader(reader, "ItemSalesUnit", CStr(Nothing)))
        _inventoryUnit = (DataHelper.TryGetValueFromReader(reader, "InventoryUnit", CStr(Nothing)))
        _conversionRate = (DataHelper.TryGetValueFromReader(reader, "ConversionRate", Double.MinValue))
        _inventoryUnitCost = (DataHelper.TryGetValueFromReader(reader, "InventoryUnitCost", Decimal.MinValue))
        _salesUnitSymbol = (DataHelper.TryGetValueFromReader(reader, "SalesUnitSymbol", CStr(Nothing)))
        _inventoryUnitSymbol = (DataHelper.TryGetValueFromReader(reader, "InventoryUnitSymbol", CStr(Nothing)))
        _applyGST = (DataHelper.TryGetValueFromReader(reader, "ApplyGST", Integer.MinValue))
        _stockTakeValueUsed = (DataHelper.TryGetValueFromReader(reader, "StockTakeValueUsed", Integer.MinValue))
        _kPIItemClassID = (DataHelper.TryGetValueFromReader(reader, "KPIItemClassID", Long.MinValue))
        _itemID = (DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue))
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' String fallbacks here are String.Empty, the same as Empty, rather than the Nothing used by
    ''' the row and reader constructors. Code checking the strings should allow for both.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _itemClassID = (DataHelper.TryGetValueFromDictionary(dictionary, "ItemClassID", Long.MinValue))
        _itemClass = (DataHelper.TryGetValueFromDictionary(dictionary, "ItemClass", String.Empty))
        _description = (DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty))
        _salesUnit = (DataHelper.TryGetValueFromDictionary(dictionary, "SalesUnit", String.Empty))
        _itemSalesUnit = (DataHelper.TryGetValueFromDictionary(dictionary, "ItemSalesUnit", String.Empty))
        _inventoryUnit = (DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty))
        _conversionRate = (DataHelper.TryGetValueFromDictionary(dictionary, "ConversionRate", Double.MinValue))
        _inventoryUnitCost = (DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitCost", Decimal.MinValue))
        _salesUnitSymbol = (DataHelper.TryGetValueFromDictionary(dictionary, "SalesUnitSymbol", String.Empty))
        _inventoryUnitSymbol = (DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitSymbol", String.Empty))
        _applyGST = (DataHelper.TryGetValueFromDictionary(dictionary, "ApplyGST", Integer.MinValue))
        _stockTakeValueUsed = (DataHelper.TryGetValueFromDictionary(dictionary, "StockTakeValueUsed", Integer.MinValue))
        _kPIItemClassID = (DataHelper.TryGetValueFromDictionary(dictionary, "KPIItemClassID", Long.MinValue))
        _itemID = (DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue))
    End Sub

#End Region


#Region " Properties "

    ''' <summary>
    ''' Returns the field as it is, so every caller shares one sequence object. No setter exists, so
    ''' this property raises no PropertyChanged.
    ''' </summary>
    Public Overridable ReadOnly Property EntityItemClasses() As IEnumerable(Of EntityItemClass)
        Get
            Return _entityItemClasses
        End Get
    End Property

    Public Overridable Property ItemClassID() As Long
        Get
            Return _itemClassID
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long with CObj never yields Nothing, so only the middle clause can be true
            ' and the test equals Not _itemClassID.Equals(value).
            If CObj(_itemClassID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _itemClassID.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_itemClassID) IsNot Nothing Then
                _itemClassID = value
                ' The cache below is cleared before the event fires, so a handler that reads
                ' Items during the event sees the new value.
                ' Forces Items to be rebuilt on its next read.
                _items = Nothing
                OnPropertyChanged("ItemClassID")
            End If
        End Set
    End Property

    Public Overridable Property ItemClass() As String
        Get
            Return _itemClass
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this reads as three cases: Nothing to text,
            ' text to different text, and text to Nothing. The second case is reached only when
            ' _itemClass is not Nothing, so Equals is never called on Nothing. String.Equals is
            ' ordinal and case-sensitive, so "Widget" to "widget" counts as a change.
            If _itemClass Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso (Not _itemClass.Equals(value)) OrElse value Is Nothing AndAlso _itemClass IsNot Nothing Then
                _itemClass = value
                _items = Nothing
                OnPropertyChanged("ItemClass")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Nothing and "" are different here, so assigning "" to a field built from a row
            ' raises an event even though neither holds text.
            If _description Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso (Not _description.Equals(value)) OrElse value Is Nothing AndAlso _description IsNot Nothing Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnit() As String
        Get
            Return _salesUnit
        End Get
        Set(ByVal value As String)
            ' Values are compared and stored untrimmed, so "kg " replacing "kg" counts as a
            ' change.
            If _salesUnit Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso (Not _salesUnit.Equals(value)) OrElse value Is Nothing AndAlso _salesUnit IsNot Nothing Then
                _salesUnit = value
                _items = Nothing
                OnPropertyChanged("SalesUnit")
            End If
        End Set
    End Property

    Public Overridable Property ItemSalesUnit() As String
        Get
            Return _itemSalesUnit
        End Get
        Set(ByVal value As String)
            If _itemSalesUnit Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso (Not _itemSalesUnit.Equals(value)) OrElse value Is Nothing AndAlso _itemSalesUnit IsNot Nothing Then
                _itemSalesUnit = value
                _items = Nothing
                OnPropertyChanged("ItemSalesUnit")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            If _inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso (Not _inventoryUnit.Equals(value)) OrElse value Is Nothing AndAlso _inventoryUnit IsNot Nothing Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    Public Overridable Property ConversionRate() As Double
        Get
            Return _conversionRate
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so a second NaN raises nothing. It also
            ' treats 0.0 and -0.0 as equal, so switching between them keeps the old sign and fires
            ' no event.
            If CObj(_conversionRate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _conversionRate.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_conversionRate) IsNot Nothing Then
                _conversionRate = value
                _items = Nothing
                OnPropertyChanged("ConversionRate")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnitCost() As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal value As Decimal)
            ' Equality ignores decimal scale: with 2.5 stored, assigning 2.50 is not a change and
            ' the stored scale stays as it was.
            If CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _inventoryUnitCost.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing Then
                _inventoryUnitCost = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnitSymbol() As String
        Get
            Return _salesUnitSymbol
        End Get
        Set(ByVal value As String)
            If _salesUnitSymbol Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso (Not _salesUnitSymbol.Equals(value)) OrElse value Is Nothing AndAlso _salesUnitSymbol IsNot Nothing Then
                _salesUnitSymbol = value
                _items = Nothing
                OnPropertyChanged("SalesUnitSymbol")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnitSymbol() As String
        Get
            Return _inventoryUnitSymbol
        End Get
        Set(ByVal value As String)
            If _inventoryUnitSymbol Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso (Not _inventoryUnitSymbol.Equals(value)) OrElse value Is Nothing AndAlso _inventoryUnitSymbol IsNot Nothing Then
                _inventoryUnitSymbol = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitSymbol")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted. The fallbacks and Empty use Integer.MinValue for this field, not 0.
    ''' </summary>
    Public Overridable Property ApplyGST() As Integer
        Get
            Return _applyGST
        End Get
        Set(ByVal value As Integer)
            If CObj(_applyGST) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _applyGST.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_applyGST) IsNot Nothing Then
                _applyGST = value
                _items = Nothing
                OnPropertyChanged("ApplyGST")
            End If
        End Set
    End Property

    Public Overridable Property StockTakeValueUsed() As Integer
        Get
            Return _stockTakeValueUsed
        End Get
        Set(ByVal value As Integer)
            ' Same value-type test as ItemClassID. Re-assigning the stored integer leaves _items
            ' intact and raises nothing.
            If CObj(_stockTakeValueUsed) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _stockTakeValueUsed.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_stockTakeValueUsed) IsNot Nothing Then
                _stockTakeValueUsed = value
                _items = Nothing
                OnPropertyChanged("StockTakeValueUsed")
            End If
        End Set
    End Property

    Public Overridable Property KPIItemClassID() As Long
        Get
            Return _kPIItemClassID
        End Get
        Set(ByVal value As Long)
            ' Stored as a plain Long with no lookup or check against any other ItemClass instance.
            If CObj(_kPIItemClassID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _kPIItemClassID.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_kPIItemClassID) IsNot Nothing Then
                _kPIItemClassID = value
                _items = Nothing
                OnPropertyChanged("KPIItemClassID")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            ' Like the other Long IDs, Empty and the fallbacks put Long.MinValue here, while a
            ' parameterless instance starts at 0.
            If CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse CObj(value) IsNot Nothing AndAlso (Not _itemID.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

#End Region

#Region " Declarations "

    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields from debugger variable windows, so each
    ''' value appears once, through its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemClassID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemClass As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSalesUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _conversionRate As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitSymbol As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitSymbol As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _applyGST As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeValueUsed As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _kPIItemClassID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
    ''' <summary>
    ''' Shared, so a single Empty instance serves every caller in the application domain once it is
    ''' created.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ItemClass
    ''' <summary>
    ''' Nothing means Items must rebuild its dictionary on the next read. Every setter that sees a
    ''' real change resets it to Nothing.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

#End Region

#Region " Properites "

    ''' <summary>
    ''' Values come from the fields, not the Overridable getters, so a subclass overriding a getter
    ''' does not change what appears here. String entries may hold Nothing, which the dictionary
    ''' accepts. Keys follow the same order as PropertyInformation.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("ItemClassID", _itemClassID)
                _items.Add("ItemClass", _itemClass)
                _items.Add("Description", _description)
                _items.Add("SalesUnit", _salesUnit)
                _items.Add("ItemSalesUnit", _itemSalesUnit)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("ConversionRate", _conversionRate)
                _items.Add("InventoryUnitCost", _inventoryUnitCost)
                _items.Add("SalesUnitSymbol", _salesUnitSymbol)
                _items.Add("InventoryUnitSymbol", _inventoryUnitSymbol)
                _items.Add("ApplyGST", _applyGST)
                _items.Add("StockTakeValueUsed", _stockTakeValueUsed)
                _items.Add("KPIItemClassID", _kPIItemClassID)
                _items.Add("ItemID", _itemID)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Every string assignment here moves a field from Nothing to String.Empty, so it passes the
    ''' change test. Every numeric one moves from 0 to MinValue. Each raises PropertyChanged on the
    ''' new instance before it is cached.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As ItemClass
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ItemClass
                emptyInstance.ItemClassID = Long.MinValue
                emptyInstance.ItemClass = String.Empty
                emptyInstance.Description = String.Empty
                emptyInstance.SalesUnit = String.Empty
                emptyInstance.ItemSalesUnit = String.Empty
                emptyInstance.InventoryUnit = String.Empty
                emptyInstance.ConversionRate = Double.MinValue
                emptyInstance.InventoryUnitCost = Decimal.MinValue
                emptyInstance.SalesUnitSymbol = String.Empty
                emptyInstance.InventoryUnitSymbol = String.Empty
                emptyInstance.ApplyGST = Integer.MinValue
                emptyInstance.StockTakeValueUsed = Integer.MinValue
                emptyInstance.KPIItemClassID = Long.MinValue
                emptyInstance.ItemID = Long.MinValue
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Static Property Information "

    ''' <summary>
    ''' Creates a new collection on each call by reflecting on ItemClass itself. A subclass
    ''' therefore still gets these fourteen entries in Items order. A property renamed without
    ''' updating its string here becomes a Nothing entry, because GetProperty finds no match.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim t As Type = GetType(ItemClass)
        result.Add(t.GetProperty("ItemClassID"))
        result.Add(t.GetProperty("ItemClass"))
        result.Add(t.GetProperty("Description"))
        result.Add(t.GetProperty("SalesUnit"))
        result.Add(t.GetProperty("ItemSalesUnit"))
        result.Add(t.GetProperty("InventoryUnit"))
        result.Add(t.GetProperty("ConversionRate"))
        result.Add(t.GetProperty("InventoryUnitCost"))
        result.Add(t.GetProperty("SalesUnitSymbol"))
        result.Add(t.GetProperty("InventoryUnitSymbol"))
        result.Add(t.GetProperty("ApplyGST"))
        result.Add(t.GetProperty("StockTakeValueUsed"))
        result.Add(t.GetProperty("KPIItemClassID"))
        result.Add(t.GetProperty("ItemID"))
        Return result
    End Function

    ''' <summary>
    ''' Same list as PropertyInformation, matching the fourteen columns the reader constructor
    ''' reads.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
#End Region

#End If
