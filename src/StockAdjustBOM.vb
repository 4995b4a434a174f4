' Holds one stock item row, with its codes, units, stock-on-hand counts and unit cost, as a
' serializable business object. It can be filled field by field, from the current row of an
' IDataReader, or from an IDictionary. The Items property exposes the same fourteen values as a
' name-keyed dictionary. That dictionary is built lazily and cached until any property setter
' clears it. Empty supplies one shared placeholder instance whose fields hold MinValue or
' String.Empty. PropertyInformation lists the properties in a fixed order, and the companion list
' class uses that list to expose a collection of these objects as a data reader.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Linq
Imports System.Xml.Serialization

Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility

<Serializable()>
Public Class StockAdjustBOM

    Inherits MxBusinessObject

#Region "Properties"
    ''' <summary>
    ''' Gets or sets the ItemID.
    ''' </summary>
    Public Overridable Property ItemID As Long
        Get
            Return _itemID
        End Get
        Set(Value As Long)
            _itemID = Value
            ' Every setter in this class sets _items back to Nothing, so the next read of Items
            ' rebuilds it from the current field values. A new property added here must do the
            ' same, or Items will keep returning the values captured before the change.
            _items = Nothing
        End Set
    End Property
    Private _itemID As Long

    ''' <summary>
    ''' Gets or sets the InventoryUnit.
    ''' </summary>
    Public Overridable Property InventoryUnit As String
        Get
            Return _inventoryUnit
        End Get
        Set(Value As String)
            _inventoryUnit = Value
            _items = Nothing
        End Set
    End Property
    Private _inventoryUnit As String

    ''' <summary>
    ''' Gets or sets the ItemCode.
    ''' </summary>
    Public Overridable Property ItemCode As String
        Get
            Return _itemCode
        End Get
        Set(Value As String)
            _itemCode = Value
            _items = Nothing
        End Set
    End Property
    Private _itemCode As String

    ''' <summary>
    ''' Gets or sets the Description.
    ''' </summary>
    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(Value As String)
            _description = Value
            _items = Nothing
        End Set
    End Property
    Private _description As String

    ''' <summary>
    ''' Gets or sets the StockTakeUnit1.
    ''' </summary>
    Public Overridable Property StockTakeUnit1 As String
        Get
            Return _stockTakeUnit1
        End Get
        Set(Value As String)
            _stockTakeUnit1 = Value
            _items = Nothing
        End Set
    End Property
    Private _stockTakeUnit1 As String

    ''' <summary>
    ''' Gets or sets the StockTakeUnit2.
    ''' </summary>
    Public Overridable Property StockTakeUnit2 As String
        Get
            Return _stockTakeUnit2
        End Get
        Set(Value As String)
            _stockTakeUnit2 = Value
            _items = Nothing
        End Set
    End Property
    Private _stockTakeUnit2 As String

    ''' <summary>
    ''' Gets or sets the StockOnHand.
    ''' </summary>
    Public Overridable Property StockOnHand As Integer
        Get
            Return _stockOnHand
        End Get
        Set(Value As Integer)
            _stockOnHand = Value
            _items = Nothing
        End Set
    End Property
    Private _stockOnHand As Integer

    ''' <summary>
    ''' Gets or sets the StockOnHand1.
    ''' </summary>
    Public Overridable Property StockOnHand1 As Integer
        Get
            Return _stockOnHand1
        End Get
        Set(Value As Integer)
            _stockOnHand1 = Value
            _items = Nothing
        End Set
    End Property
    Private _stockOnHand1 As Integer

    ''' <summary>
    ''' Gets or sets the StockOnHand2.
    ''' </summary>
    Public Overridable Property StockOnHand2 As Integer
        Get
            Return _stockOnHand2
        End Get
        Set(Value As Integer)
            _stockOnHand2 = Value
            _items = Nothing
        End Set
    End Property
    Private _stockOnHand2 As Integer

    ''' <summary>
    ''' Gets or sets the StockOnHand3.
    ''' </summary>
    Public Overridable Property StockOnHand3 As Integer
        Get
            Return _stockOnHand3
        End Get
        Set(Value As Integer)
            _stockOnHand3 = Value
            _items = Nothing
        End Set
    End Property
    Private _stockOnHand3 As Integer

    ''' <summary>
    ''' Gets or sets the StocktakeUnit1ReadOnly.
    ''' </summary>
    Public Overridable Property StocktakeUnit1ReadOnly As Integer
        Get
            Return _stocktakeUnit1ReadOnly
        End Get
        Set(Value As Integer)
            _stocktakeUnit1ReadOnly = Value
            _items = Nothing
        End Set
    End Property
    Private _stocktakeUnit1ReadOnly As Integer

    ''' <summary>
    ''' Gets or sets the StocktakeUnit2ReadOnly.
    ''' </summary>
    Public Overridable Property StocktakeUnit2ReadOnly As Integer
        Get
            Return _stocktakeUnit2ReadOnly
        End Get
        Set(Value As Integer)
            _stocktakeUnit2ReadOnly = Value
            _items = Nothing
        End Set
    End Property
    Private _stocktakeUnit2ReadOnly As Integer

    ''' <summary>
    ''' Gets or sets the UnitCost.
    ''' </summary>
    Public Overridable Property UnitCost As Decimal
        Get
            Return _unitCost
        End Get
        Set(Value As Decimal)
            _unitCost = Value
            _items = Nothing
        End Set
    End Property
    Private _unitCost As Decimal

    ''' <summary>
    ''' Gets or sets the UnitCostEnabled.
    ''' </summary>
    Public Overridable Property UnitCostEnabled As Byte
        Get
            Return _unitCostEnabled
        End Get
        Set(Value As Byte)
            _unitCostEnabled = Value
            _items = Nothing
        End Set
    End Property
    Private _unitCostEnabled As Byte

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates a new StockAdjustBOM instance.
    ''' </summary>
    Public Sub New()
        ' empty constructor
    End Sub

    ''' <summary>
    ''' Creates a new StockAdjustBOM instance.
    ''' </summary>
    Public Sub New(itemID As Long, inventoryUnit As String, itemCode As String, description As String, stockTakeUnit1 As String, stockTakeUnit2 As String, stockOnHand As Integer, stockOnHand1 As Integer, stockOnHand2 As Integer, stockOnHand3 As Integer, stocktakeUnit1ReadOnly As Integer, stocktakeUnit2ReadOnly As Integer, unitCost As Decimal, unitCostEnabled As Byte)
        ' Fields are written directly rather than through the setters. That is enough because
        ' _items is still Nothing on a freshly constructed instance, so there is no cached
        ' dictionary to clear.
        Me._itemID = itemID
        Me._inventoryUnit = inventoryUnit
        Me._itemCode = itemCode
        Me._description = description
        Me._stockTakeUnit1 = stockTakeUnit1
        Me._stockTakeUnit2 = stockTakeUnit2
        Me._stockOnHand = stockOnHand
        Me._stockOnHand1 = stockOnHand1
        Me._stockOnHand2 = stockOnHand2
        Me._stockOnHand3 = stockOnHand3
        Me._stocktakeUnit1ReadOnly = stocktakeUnit1ReadOnly
        Me._stocktakeUnit2ReadOnly = stocktakeUnit2ReadOnly
        Me._unitCost = unitCost
        Me._unitCostEnabled = unitCostEnabled
    End Sub

    ''' <summary>
    ''' Creates a new StockAdjustBOM instance and reads the values
    ''' from an <see cref="IDataReader" /> instance. Only the current row
    ''' is processed.
    ''' </summary>
    ''' <param name="reader">The data reader that is used to read the values.</param>
    ''' <param name="closeAfterRead">Determines if the data reader shall be
    ''' closed after reading the values (default is true).</param>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        ' Each column is read with a fallback argument: MinValue for the numeric types and Nothing
        ' for the strings. Code comparing a loaded object against Empty should note that Empty and
        ' the dictionary constructor use String.Empty for strings, not Nothing.
        _itemID = TryGetValueFromReader(reader, "ItemID", Long.MinValue)
        _inventoryUnit = TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
        _itemCode = TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _description = TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _stockTakeUnit1 = TryGetValueFromReader(reader, "StockTakeUnit1", CType(Nothing, String))
        _stockTakeUnit2 = TryGetValueFromReader(reader, "StockTakeUnit2", CType(Nothing, String))
        _stockOnHand = TryGetValueFromReader(reader, "StockOnHand", Integer.MinValue)
        _stockOnHand1 = TryGetValueFromReader(reader, "StockOnHand1", Integer.MinValue)
        _stockOnHand2 = TryGetValueFromReader(reader, "StockOnHand2", Integer.MinValue)
        _stockOnHand3 = TryGetValueFromReader(reader, "StockOnHand3", Integer.MinValue)
        _stocktakeUnit1ReadOnly = TryGetValueFromReader(reader, "StocktakeUnit1ReadOnly", Integer.MinValue)
        _stocktakeUnit2ReadOnly = TryGetValueFromReader(reader, "StocktakeUnit2ReadOnly", Integer.MinValue)
        _unitCost = TryGetValueFromReader(reader, "UnitCost", Decimal.MinValue)
        _unitCostEnabled = TryGetValueFromReader(reader, "UnitCostEnabled", Byte.MinValue)

        ' Only the current row is read and the reader is never advanced here. StockAdjustBOMList
        ' passes False so that the shared reader stays open for the rows that follow. The default
        ' of True suits reading a single row.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Creates a new StockAdjustBOM instance and reads the values
    ''' from an <see cref="IDictionary" /> instance. 
    ''' </summary>
    ''' <param name="dictionary">The dictionary that is used to read the values.</param>
    Public Sub New(dictionary As IDictionary)
        ' String fallbacks here are String.Empty rather than the Nothing used by the reader
        ' constructor. That makes the defaults match the values Empty assigns.
        _itemID = TryGetValueFromDictionary(dictionary, "ItemID", Int64.MinValue)
        _inventoryUnit = TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
        _itemCode = TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _description = TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _stockTakeUnit1 = TryGetValueFromDictionary(dictionary, "StockTakeUnit1", String.Empty)
        _stockTakeUnit2 = TryGetValueFromDictionary(dictionary, "StockTakeUnit2", String.Empty)
        _stockOnHand = TryGetValueFromDictionary(dictionary, "StockOnHand", Int32.MinValue)
        _stockOnHand1 = TryGetValueFromDictionary(dictionary, "StockOnHand1", Int32.MinValue)
        _stockOnHand2 = TryGetValueFromDictionary(dictionary, "StockOnHand2", Int32.MinValue)
        _stockOnHand3 = TryGetValueFromDictionary(dictionary, "StockOnHand3", Int32.MinValue)
        _stocktakeUnit1ReadOnly = TryGetValueFromDictionary(dictionary, "StocktakeUnit1ReadOnly", Int32.MinValue)
        _stocktakeUnit2ReadOnly = TryGetValueFromDictionary(dictionary, "StocktakeUnit2ReadOnly", Int32.MinValue)
        _unitCost = TryGetValueFromDictionary(dictionary, "UnitCost", Decimal.MinValue)
        _unitCostEnabled = TryGetValueFromDictionary(dictionary, "UnitCostEnabled", Byte.MinValue)
    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Cache behind Items. Nothing means it must be rebuilt on the next access, and every property
    ''' setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Built on first access and then reused until a setter clears it. The keys are the
            ' same names that the constructors read as reader columns and dictionary keys, so a
            ' field added to the class needs a matching entry here. The values are captured when
            ' the dictionary is built, so it is the setters' clearing that keeps them current.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemID", Me._itemID)
                _items.Add("InventoryUnit", Me._inventoryUnit)
                _items.Add("ItemCode", Me._itemCode)
                _items.Add("Description", Me._description)
                _items.Add("StockTakeUnit1", Me._stockTakeUnit1)
                _items.Add("StockTakeUnit2", Me._stockTakeUnit2)
                _items.Add("StockOnHand", Me._stockOnHand)
                _items.Add("StockOnHand1", Me._stockOnHand1)
                _items.Add("StockOnHand2", Me._stockOnHand2)
                _items.Add("StockOnHand3", Me._stockOnHand3)
                _items.Add("StocktakeUnit1ReadOnly", Me._stocktakeUnit1ReadOnly)
                _items.Add("StocktakeUnit2ReadOnly", Me._stocktakeUnit2ReadOnly)
                _items.Add("UnitCost", Me._unitCost)
                _items.Add("UnitCostEnabled", Me._unitCostEnabled)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Holds the single instance handed out by Empty once it has been created.
    ''' </summary>
    Private Shared _empty As StockAdjustBOM
    ''' <summary>
    ''' Gets an empty instance of this type.
    ''' </summary>
    Public Shared ReadOnly Property [Empty] As StockAdjustBOM
        Get
            ' Created on first access and then reused, so every caller receives the same object.
            ' Assigning a property on Empty therefore changes it for all later callers and also
            ' clears that instance's Items cache.
            If _empty Is Nothing Then
                Dim emptyInstance As New StockAdjustBOM()
                With emptyInstance
                    ' These values go through the setters, not the fields, and match the
                    ' dictionary constructor's fallbacks: Long.MinValue, Int32.MinValue,
                    ' Decimal.MinValue or Byte.MinValue for numbers, and String.Empty for strings.
                    .ItemID = Long.MinValue
                    .InventoryUnit = String.Empty
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .StockTakeUnit1 = String.Empty
                    .StockTakeUnit2 = String.Empty
                    .StockOnHand = Int32.MinValue
                    .StockOnHand1 = Int32.MinValue
                    .StockOnHand2 = Int32.MinValue
                    .StockOnHand3 = Int32.MinValue
                    .StocktakeUnit1ReadOnly = Int32.MinValue
                    .StocktakeUnit2ReadOnly = Int32.MinValue
                    .UnitCost = Decimal.MinValue
                    .UnitCostEnabled = Byte.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
#End Region

#Region "Shared methods"
    ''' <summary>
    ''' Returns a <see cref="PropertyInfoCollection" /> for this type.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Properties are looked up by name, in the same order as the Items keys. Type.GetProperty
        ' returns Nothing for a name it cannot find. Renaming a property without updating its
        ' string here therefore adds Nothing to the list instead of raising an error at this
        ' point.
        Dim list As New PropertyInfoCollection()
        Dim t As Type = GetType(StockAdjustBOM)
        list.Add(t.GetProperty("ItemID"))
        list.Add(t.GetProperty("InventoryUnit"))
        list.Add(t.GetProperty("ItemCode"))
        list.Add(t.GetProperty("Description"))
        list.Add(t.GetProperty("StockTakeUnit1"))
        list.Add(t.GetProperty("StockTakeUnit2"))
        list.Add(t.GetProperty("StockOnHand"))
        list.Add(t.GetProperty("StockOnHand1"))
        list.Add(t.GetProperty("StockOnHand2"))
        list.Add(t.GetProperty("StockOnHand3"))
        list.Add(t.GetProperty("StocktakeUnit1ReadOnly"))
        list.Add(t.GetProperty("StocktakeUnit2ReadOnly"))
        list.Add(t.GetProperty("UnitCost"))
        list.Add(t.GetProperty("UnitCostEnabled"))
        Return list
    End Function

    ''' <summary>
    ''' Returns a <see cref="PropertyInfoCollection" /> for this type.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Delegates to PropertyInformation, so StockAdjustBOMList.CreateReader exposes the same
        ' fourteen properties in the same order.
        Return PropertyInformation()
    End Function

#End Region

End Class
